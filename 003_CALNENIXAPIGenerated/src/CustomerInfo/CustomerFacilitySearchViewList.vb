' Holds customer facility search view rows read from the CUS_FACILITY_SEARCH_VW database view and
' describes how each column maps to a property of CustomerFacilitySearchView. InitializeClass
' records the list and item interfaces and their runtime types. InitializeSchema then builds the
' column-to-property schema, naming it after the list interface. Fill narrows loading to one
' facility by its two key properties before calling the base Fill. The typed indexer, Add, AddNew,
' CreateNew and Remove cast between the base collection and the item interface, and
' PropertyDescriptors forwards to the item type's own ordered list when one exists.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace CustomerInfo

<Serializable()> _
<System.ComponentModel.Description("A collection of Customer Facility Search View objects")> _
<System.ComponentModel.Bindable(True)> _
<System.ComponentModel.ListBindable(True)> _
Public Class CustomerFacilitySearchViewList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomerFacilitySearchViewList

#Region "Constructors"
    Sub New()
    End Sub

    Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      ' The argument is spelled OrgID while the parameter is OrgId; Visual Basic names are
      ' case-insensitive, so both refer to the same parameter.
      MyBase.New(OrgID, OrgUnitId)
    End Sub

    Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      ' A Name given here is kept by InitializeClass, which only fills in a default when Name is
      ' empty.
      MyBase.New(Name, ParentObject)
    End Sub

    Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub
#End Region

#Region " Methods "
    Protected Overrides Sub InitializeClass()
      ' The default name applies only when Name has zero length.
      If Me.Name.Length = 0 Then Me.Name = "CustomerFacilitySearchViewList"
      Me.CALNENIXNamespace = NamespaceEnum.CustomerInfo
      ' InitializeSchema reads _ListInterface.FullName for the schema name, so this field has to
      ' be assigned before the schema is built.
      Me._ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerFacilitySearchViewList)
      ' The list and item types come from App.GetAPITypeForInterface, so they are resolved at
      ' runtime from the interfaces rather than being fixed to the classes in these files.
      Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
      Me._ITemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView)
      Me._ITemType = App.GetAPITypeForInterface(Me._ITemInterface)
    End Sub

#End Region

#Region " Helpers "

    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView
      Get
        ' Out-of-range indexes return Nothing instead of throwing. With three items, indexes 0 to
        ' 2 return an item, while -1 or 3 return Nothing. And evaluates both comparisons, which is
        ' harmless because neither has side effects.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          ' DirectCast raises InvalidCastException if an element does not implement the item
          ' interface.
          Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView)
        Else
          Return Nothing
        End If
      End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal FacilityMasterCustomer As String, _
                                ByVal FacilitySubCustomer As Integer)
      ' Reset runs first so the filter holds only the two values added next and nothing carried
      ' over from an earlier Fill.
      Me.Filter.Reset()
      ' These two properties carry KeyPosition 1 and 2 in the schema, so together they select the
      ' rows for one facility.
      Me.Filter.Add("FacilityMasterCustomer", FacilityMasterCustomer)
      Me.Filter.Add("FacilitySubCustomer", FacilitySubCustomer)
      ' The parameterless base Fill performs the load using the filter set above.
      Me.Fill()
    End Sub
#End Region

#Region " CALNENIX API Add, Remove, AddNew, RemoveAt "

    Public Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerFacilitySearchViewList.Add
      MyBase.Add(Item)
      ' Reports the new element's index as Count - 1, which holds when the base Add appends at the
      ' end. With four items before the call, Count becomes 5 and 4 is returned.
      Return Me.Count - 1
    End Function

    Public Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView Implements CALNENIX.API.CustomerInfo.ICustomerFacilitySearchViewList.AddNew
      Return DirectCast(MyBase.AddNew(), CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView)
    End Function

    Public Overridable Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView Implements CALNENIX.API.CustomerInfo.ICustomerFacilitySearchViewList.CreateNew
      Dim Result As IBusinessObject = MyBase.BaseCreateNew
      ' Unlike AddNew, the object comes from BaseCreateNew and is explicitly flagged as new before
      ' it is returned.
      Result.IsNewObjectFlag = True
      Return DirectCast(Result, CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView)
    End Function

    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView) Implements CALNENIX.API.CustomerInfo.ICustomerFacilitySearchViewList.Remove
      MyBase.Remove(Item)
    End Sub

#End Region

#Region "Schema"
    Protected Overrides Sub InitializeSchema()
      ' One Schema describes the whole view, and it is added to Schemas only after every property
      ' has been registered.
      Dim S As ISchema = New Schema

      S.Name = Me._ListInterface.FullName
      S.ItemCaption = "Customer Facility Search View"
      S.TableName = "CUS_FACILITY_SEARCH_VW"
      ' Marked as a database view, matching the _VW table name.
      S.DatabaseObjectType = DatabaseObjectTypeEnum.View

#Region " Properties "
      Dim p1 As StringValuePropertyInfo
      p1 = New StringValuePropertyInfo
      With p1
        .Name = "FacilityMasterCustomer"
        .ColumnName = "FACILITY_MAST_CUST"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Facility Master Customer"
        .Description = "Facility Master Customer"
        .IsValueType = True
        .IsRequired = True
        ' KeyPosition 1 here and 2 on FacilitySubCustomer form the compound key, the same pair
        ' that Fill filters on.
        .KeyPosition = 1
        ' The maximum length is read from the runtime CustomerIDLength parameter instead of being
        ' fixed, and ContactMasterCustomer shares it.
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = CapitalizationRuleEnum.AllCaps
        ' Configured for upper case and left padding with "0" and no prefix, the same rules used
        ' for ContactMasterCustomer.
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CUSTOMER_ID"
      End With
      S.Add(p1)

      Dim p2 As IntegerValuePropertyInfo
      p2 = New IntegerValuePropertyInfo
      With p2
        .Name = "FacilitySubCustomer"
        .ColumnName = "FACILITY_SUB_CUST"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Facility Sub Customer"
        .Description = "Facility Sub Customer"
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        ' Sub customer numbers are bounded to -999 through 999, so 1000 or -1000 fall outside the
        ' declared range.
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "SUB_SEQUENCE"
      End With
      S.Add(p2)

      Dim p3 As StringValuePropertyInfo
      p3 = New StringValuePropertyInfo
      With p3
        .Name = "FacilitySearchName"
        .ColumnName = "FACILITY_SEARCH_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Facility Search Name"
        .Description = "Facility Search Name"
        .IsValueType = True
        ' The search-name columns are given a length of 8000 and are also offered for advanced
        ' search.
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
        .IsAvailableforAdvancedSearch = True
      End With
      S.Add(p3)

      Dim p4 As StringValuePropertyInfo
      p4 = New StringValuePropertyInfo
      With p4
        .Name = "City"
        .ColumnName = "CITY"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "City"
        .Description = "City"
        .IsValueType = True
        .MaxLength = 40
        ' City uses proper case, while State below uses all caps; both allow 40 characters.
        .Capitalization = CapitalizationRuleEnum.ProperCase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ADDRESS_CITY"
      End With
      S.Add(p4)

      Dim p5 As BooleanValuePropertyInfo
      p5 = New BooleanValuePropertyInfo
      With p5
        .Name = "Status"
        .ColumnName = "STATUS"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Status"
        .Description = "Status"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        ' The YES_NO type reference is carried by a Boolean property.
        .TypeRef = "YES_NO"
      End With
      S.Add(p5)

      Dim p6 As StringValuePropertyInfo
      p6 = New StringValuePropertyInfo
      With p6
        .Name = "ContactSearchName"
        .ColumnName = "CONTACT_SEARCH_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Contact Search Name"
        .Description = "Contact Search Name"
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
        .IsAvailableforAdvancedSearch = True
      End With
      S.Add(p6)

      Dim p7 As StringValuePropertyInfo
      p7 = New StringValuePropertyInfo
      With p7
        .Name = "ContactMasterCustomer"
        .ColumnName = "CONTACT_MAST_CUST"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Contact Master Customer"
        .Description = "Contact Master Customer"
        .IsValueType = True
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = CapitalizationRuleEnum.AllCaps
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CUSTOMER_ID"
      End With
      S.Add(p7)

      Dim p8 As IntegerValuePropertyInfo
      p8 = New IntegerValuePropertyInfo
      With p8
        .Name = "ContactSubCustomer"
        .ColumnName = "CONTACT_SUB_CUST"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Contact Sub Customer"
        .Description = "Contact Sub Customer"
        .IsValueType = True
        ' Same range as FacilitySubCustomer, but with no KeyPosition and not marked required, so
        ' it is not part of the key.
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "SUB_SEQUENCE"
      End With
      S.Add(p8)

      Dim p9 As StringValuePropertyInfo
      p9 = New StringValuePropertyInfo
      With p9
        .Name = "FacilityLabelName"
        .ColumnName = "FACILITY_LABEL_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Facility Label Name"
        .Description = "Facility Label Name"
        ' FacilityLabelName and ContactLastFirstName set no MaxLength, unlike the other string
        ' properties.
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
        .IsAvailableforAdvancedSearch = True

      End With
      S.Add(p9)

      Dim p10 As StringValuePropertyInfo
      p10 = New StringValuePropertyInfo
      With p10
        .Name = "ContactLastFirstName"
        .ColumnName = "CONTACT_LAST_FIRST_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Contact Last First Name"
        .Description = "Contact Last First Name"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
        .IsAvailableforAdvancedSearch = True
      End With
      S.Add(p10)

      Dim p11 As StringValuePropertyInfo
      p11 = New StringValuePropertyInfo
      With p11
        .Name = "State"
        ' The column name is State in mixed case and the Description is empty, unlike the other
        ' entries.
        .ColumnName = "State"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "State"
        .Description = ""
        .IsValueType = True
        .MaxLength = 40
        .Capitalization = CapitalizationRuleEnum.AllCaps
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "STATE_CODE"
      End With
      S.Add(p11)

      Dim p12 As CodePropertyInfo
      ' Country is registered as a CodeProperty of type CountryCode, matching the item's ICode
      ' Country property.
      p12 = New CodePropertyInfo With {.Name = "Country", .ColumnName = "COUNTRY", .IsValueType = True, _
                                      .PropertyType = PropertyTypeEnum.CodeProperty, .Type = GetType(CountryCode), _
                                      .Caption = "Country", .Description = "", _
                                      .AccessModifier = AccessModifiers.Public}
      S.Add(p12)

#End Region

      ' Added only once all twelve properties are in S.
      Me.Schemas.Add(S)
    End Sub
#End Region

#Region "Reflection"

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim M As System.Reflection.MethodInfo
      Dim T As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView))
      ' Static, Public and FlattenHierarchy let GetMethod find a shared PropertyDescriptors
      ' declared on T or inherited from its bases.
      M = T.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      If M Is Nothing Then
        ' Without such a method, the standard TypeDescriptor property list for T is returned.
        Return System.ComponentModel.TypeDescriptor.GetProperties(T)
      End If
      ' Invoked with Nothing as the target because the method is shared. When T is
      ' CustomerFacilitySearchView, this yields its Bindable-filtered list ordered by its name
      ' array.
      Return DirectCast(M.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function

#End Region

  End Class

End Namespace
