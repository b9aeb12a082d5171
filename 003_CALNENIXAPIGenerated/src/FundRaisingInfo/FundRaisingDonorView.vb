' Describes donor rows from the database view FND_DONOR_VW, with fields such as name, address and
' gift totals, as read-only business objects grouped in a bindable collection.
' FundRaisingDonorViewList builds the schema: fifteen column-to-property mappings keyed on master
' and sub customer id. The Fill overload filters by those two ids before loading.
' FundRaisingDonorView exposes each field through a positional Getter index that follows the order
' in which the schema adds its properties. Both classes resolve their concrete item type from the
' IFundRaisingDonorView interface through App, and both supply ordered property descriptors for
' data binding.
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations


Namespace FundRaisingInfo
  '''<summary>
  '''A collection of Fundraising Donor View objects
  '''</summary>
  <Serializable, ListBindable(True), Bindable(True), Description("A collection of Fundraising Donor View objects")> _
  Public Class FundRaisingDonorViewList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingDonorViewList


#Region " Creators "
    ''' <summary>
    ''' Each constructor only forwards to the base collection; the list-specific setup happens in
    ''' the InitializeClass and InitializeSchema overrides.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub
    ''' <summary>
    ''' Creates a list scoped to an organization and organization unit, passing both ids unchanged
    ''' to the base.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' Creates a named list owned by a parent business object, so the list can be reached as a
    ''' child of that object.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' Deserialization constructor required by the Serializable attribute; the base restores the
    ''' state.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub
#End Region

#Region " Class Initializer "
    ''' <summary>
    ''' Sets identity and type information for the list. The concrete list and item types come from
    ''' App.GetAPITypeForInterface, not from this file's classes, so the interface-to-type mapping
    ''' decides what objects the list actually holds.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' Keeps a name given through the (Name, ParentObject) constructor and supplies a default
      ' only when no name was set.
      If Me.Name.Length = 0 Then
        Me.Name = "FundRaisingDonorViewList"
      End If
      CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
      ' Define what type of list the list collection will contain
      _ListInterface = GetType(IFundRaisingDonorViewList)
      ' Maps the list interface to its registered implementation type; the item type two lines
      ' below is resolved the same way.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      ' Define what type cases the contaier will hold
      _ItemInterface = GetType(IFundRaisingDonorView)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region

#Region " Direct Indexors "
    ''' <summary>
    ''' Shadows the base indexer to return the typed interface. An out-of-range index gives Nothing
    ''' instead of raising an error: with 3 items, index 3 or -1 both return Nothing, so callers
    ''' must check for Nothing.
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingDonorView
      Get
        ' Both bounds use the non-short-circuit And, so both comparisons always run; neither has
        ' side effects.
        If nIndex >= 0 _
           And nIndex < Me.Items.Count Then
          ' The cast assumes every stored item implements IFundRaisingDonorView, which holds when
          ' items come from the item type resolved in InitializeClass.
          Return CType(MyBase.Item(nIndex), IFundRaisingDonorView)
        Else
          Return Nothing
        End If
      End Get
    End Property
#End Region

#Region " Fill by CustomerID "
    ''' <summary>
    ''' Loads the donor rows for one customer by filtering on the two key columns. The filter is
    ''' reset first so criteria from an earlier Fill do not narrow this one. SubCustomerId is sent
    ''' as text: 0 becomes "0" and -5 becomes "-5". The parameterless Fill then runs the query with
    ''' this filter.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer)
      Me.Filter.Reset()
      Me.Filter.Add("MasterCustomerId", MasterCustomerId)
      Me.Filter.Add("SubCustomerId", CStr(SubCustomerId))
      Fill()
    End Sub
#End Region

#Region " Add "
    ''' <summary>
    ''' Adds an item and returns Count - 1, the index of the last element after the base Add. For
    ''' example, with 2 items already present, the return value is 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As IFundRaisingDonorView) As Integer
      MyBase.Add(Item)
      Return Count - 1
    End Function
#End Region

#Region " Add New "
    ''' <summary>
    ''' Shadows the base AddNew only to give callers the typed interface; the base creates and adds
    ''' the object.
    ''' </summary>
    Public Shadows Function AddNew() As IFundRaisingDonorView
      Return CType(MyBase.AddNew(), IFundRaisingDonorView)
    End Function
#End Region

#Region " Create New "
    ''' <summary>
    ''' Builds a new item through BaseCreateNew and sets IsNewObjectFlag, so the object is treated
    ''' as new rather than as a row loaded from the view.
    ''' </summary>
    Public Overloads Function CreateNew() As IFundRaisingDonorView
      Dim o As IBusinessObject = MyBase.BaseCreateNew()
      o.IsNewObjectFlag = True
      Return CType(o, IFundRaisingDonorView)
    End Function
#End Region

#Region " Remove "
    Public Overloads Sub Remove(ByVal Item As IFundRaisingDonorView)
      MyBase.Remove(Item)
    End Sub
#End Region

#Region " Schema Definition Implementation "
    ''' <summary>
    ''' Describes how each property maps to a column of FND_DONOR_VW. The order of the schema.Add
    ''' calls matters: FundRaisingDonorView reads values by position, from Getter(0) for
    ''' MasterCustomerId to Getter(14) for TotalToDate. Inserting, removing or reordering a property
    ''' here means updating those indexes and the names array in its PropertyDescriptors to match.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim schema As ISchema = New Schema()
      schema.Name = _ListInterface.FullName
      schema.ItemCaption = "Fundraising Donor View"
      schema.TableName = "FND_DONOR_VW"
      ' Marks the source as a view; every property below is also flagged ReadOnly.
      schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

      '''<summary>
      '''The master customer id
      '''</summary>
      Dim MasterCustomerIdPropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
      With MasterCustomerIdPropertyInfo
        .Name = "MasterCustomerId"
        .ColumnName = "Master_Customer_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Master Customer Id"
        .Description = "This value property displays the customer ID."
        .IsValueType = True
        .IsRequired = True
        ' Key position 1 of a two-part key; with SubCustomerId at position 2, these are the same
        ' columns the Fill overload filters on.
        .KeyPosition = 1
        ' The maximum length comes from a runtime application parameter, so it depends on
        ' configuration rather than being fixed in code.
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = CapitalizationRuleEnum.Uppercase
        ' The value is uppercased and padded on the left with "0" up to its length, with no prefix
        ' added.
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.[ReadOnly]
        .TypeRef = "CUSTOMER_ID"
      End With
      schema.Add(MasterCustomerIdPropertyInfo)

      '''<summary>
      '''The sub customer id
      '''</summary>
      Dim SubCustomerIdPropertyInfo As IntegerValuePropertyInfo = New IntegerValuePropertyInfo()
      With SubCustomerIdPropertyInfo
        .Name = "SubCustomerId"
        .ColumnName = "Sub_Customer_ID"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Sub Customer Id"
        .Description = "This value property displays the subcustomer ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        ' The sub customer id is limited to the range -999 to 999, both ends included.
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.[ReadOnly]
        .TypeRef = "SUB_SEQUENCE"
      End With
      schema.Add(SubCustomerIdPropertyInfo)

      '''<summary>
      '''The first name
      '''</summary>
      Dim FirstNamePropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
      With FirstNamePropertyInfo
        .Name = "FirstName"
        .ColumnName = "First_Name"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "First Name"
        .Description = "This value property displays the customer's first name. "
        .IsValueType = True
        ' An 8000-character maximum appears on the varchar-typed fields, while fields with a
        ' specific TypeRef, such as LastName at 60 or City at 40, use smaller limits.
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.[ReadOnly]
        .TypeRef = "varchar"
      End With
      schema.Add(FirstNamePropertyInfo)

      '''<summary>
      '''The last name
      '''</summary>
      Dim LastNamePropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
      With LastNamePropertyInfo
        .Name = "LastName"
        .ColumnName = "Last_Name"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Last Name"
        .Description = "This value property displays the customer's last name."
        .IsValueType = True
        .MaxLength = 60
        .Capitalization = CapitalizationRuleEnum.Capitalized
        .AccessModifier = AccessModifiers.[ReadOnly]
        .TypeRef = "LAST_NAME"
      End With
      schema.Add(LastNamePropertyInfo)

      '''<summary>
      '''Customer name used for searching & sorting
      '''</summary>
      Dim SearchNamePropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
      With SearchNamePropertyInfo
        .Name = "SearchName"
        .ColumnName = "Search_Name"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Search Name"
        .Description = "This value property displays the search name."
        .IsValueType = True
        ' SearchName is required even though the first name, last name and address fields are not.
        .IsRequired = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.[ReadOnly]
        .TypeRef = "varchar"
      End With
      schema.Add(SearchNamePropertyInfo)

      '''<summary>
      '''The address line
      '''</summary>
      Dim Address1PropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
      With Address1PropertyInfo
        .Name = "Address1"
        .ColumnName = "Address1"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Address1"
        .Description = "This value property displays the address line."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.[ReadOnly]
        .TypeRef = "varchar"
      End With
      schema.Add(Address1PropertyInfo)

      '''<summary>
      '''The customer's city
      '''</summary>
      Dim CityPropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
      With CityPropertyInfo
        .Name = "City"
        .ColumnName = "City"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "City"
        .Description = "This value property displays the customer's city of residence."
        .IsValueType = True
        .MaxLength = 40
        .Capitalization = CapitalizationRuleEnum.Capitalized
        .AccessModifier = AccessModifiers.[ReadOnly]
        .TypeRef = "ADDRESS_CITY"
      End With
      schema.Add(CityPropertyInfo)

      '''<summary>
      '''The customer's state
      '''</summary>
      Dim StatePropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
      With StatePropertyInfo
        .Name = "State"
        .ColumnName = "State"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "State"
        .Description = "This value property displays the customer's state of residence."
        .IsValueType = True
        .MaxLength = 40
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.[ReadOnly]
        .TypeRef = "STATE_CODE"
      End With
      schema.Add(StatePropertyInfo)

      '''<summary>
      '''The customer's zip
      '''</summary>
      Dim ZipPropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
      With ZipPropertyInfo
        .Name = "Zip"
        .ColumnName = "Zip"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Zip"
        .Description = "This value property displays the customer's zip code."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.[ReadOnly]
        .TypeRef = "varchar"
      End With
      schema.Add(ZipPropertyInfo)

      '''<summary>
      '''The number of gifts
      '''</summary>
      Dim NumberOfGiftsPropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
      ' Declared as String and varchar, so the gift count reaches callers as text; arithmetic or
      ' numeric sorting needs an explicit conversion. LargestGift, AvgGift and TotalToDate below
      ' follow the same pattern.
      With NumberOfGiftsPropertyInfo
        .Name = "NumberOfGifts"
        .ColumnName = "Number_of_Gifts"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Number Of Gifts"
        .Description = "This value property displays the number of gifts."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.[ReadOnly]
        .TypeRef = "varchar"
      End With
      schema.Add(NumberOfGiftsPropertyInfo)

      '''<summary>
      '''The first gift
      '''</summary>
      Dim FirstGiftPropertyInfo As DateValuePropertyInfo = New DateValuePropertyInfo()
      With FirstGiftPropertyInfo
        .Name = "FirstGift"
        .ColumnName = "First_Gift"
        ' FirstGift and LastGift are the only Date-typed fields; their values come through Getter
        ' as dates.
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "First Gift"
        .Description = "This value property displays the first gift the customer gave."
        .IsValueType = True
        .AccessModifier = AccessModifiers.[ReadOnly]
        .TypeRef = "datetime"
      End With
      schema.Add(FirstGiftPropertyInfo)

      '''<summary>
      '''The last gift
      '''</summary>
      Dim LastGiftPropertyInfo As DateValuePropertyInfo = New DateValuePropertyInfo()
      With LastGiftPropertyInfo
        .Name = "LastGift"
        .ColumnName = "Last_Gift"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Last Gift"
        .Description = "This value property displays the last gift the customer gave."
        .IsValueType = True
        .AccessModifier = AccessModifiers.[ReadOnly]
        .TypeRef = "datetime"
      End With
      schema.Add(LastGiftPropertyInfo)

      '''<summary>
      '''The largest gift
      '''</summary>
      Dim LargestGiftPropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
      With LargestGiftPropertyInfo
        .Name = "LargestGift"
        .ColumnName = "Largest_Gift"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Largest Gift"
        .Description = "This value property displays the largest gift the customer has given."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.[ReadOnly]
        .TypeRef = "varchar"
      End With
      schema.Add(LargestGiftPropertyInfo)

      '''<summary>
      '''The average gift
      '''</summary>
      Dim AvgGiftPropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
      With AvgGiftPropertyInfo
        .Name = "AvgGift"
        .ColumnName = "Avg_Gift"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Avg Gift"
        .Description = "This value property displays the average gift size."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.[ReadOnly]
        .TypeRef = "varchar"
      End With
      schema.Add(AvgGiftPropertyInfo)

      '''<summary>
      '''The total to date
      '''</summary>
      Dim TotalToDatePropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
      With TotalToDatePropertyInfo
        .Name = "TotalToDate"
        .ColumnName = "Total_to_Date"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Total To Date"
        .Description = "This value property displays the total the customer has given to date."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.[ReadOnly]
        .TypeRef = "varchar"
      End With
      schema.Add(TotalToDatePropertyInfo)

      ' Registers the completed schema with the collection. Without this call, the property
      ' definitions built above would be discarded when the method returns.
      Schemas.Add(schema)
    End Sub
#End Region

#Region " Property Descriptors "
    ''' <summary>
    ''' Gives the list's binding properties by delegating to the item type. It looks for a public
    ''' static PropertyDescriptors method, including inherited ones through FlattenHierarchy, and
    ''' invokes it with no instance and no arguments. If the resolved item type has no such method,
    ''' it falls back to the properties that TypeDescriptor reports for the item type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim mi As MethodInfo
      ' Uses the implementation registered for the interface, which may be a type other than
      ' FundRaisingDonorView in this file.
      Dim itemType As System.Type = App.GetAPITypeForInterface(GetType(IFundRaisingDonorView))
      mi = itemType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
      If mi Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
      End If
      Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function
#End Region

  End Class

  '''<summary>
  '''Fundraising Donor View
  '''</summary>
  <Serializable(), Description("Fundraising Donor View")> _
  Public Class FundRaisingDonorView
    Inherits BusinessObject
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingDonorView

#Region " Creators "

    ''' <summary>
    ''' The parameterless and schema constructors only forward to the base; the container
    ''' constructors attach the item to a list.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub
    ''' <summary>
    ''' Attaches the item to a container with no data row, by passing Nothing as the row to the
    ''' base.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub
    ''' <summary>
    ''' Attaches the item to a container and gives it a DataRow; property values are read later
    ''' through Getter.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Names the collection class that holds this item type, linking the item back to
    ''' FundRaisingDonorViewList.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(FundRaisingDonorViewList)
      End Get
    End Property

#End Region

#Region " Property Getters "

#Region "Master Customer Id"
    ''' <summary>
    ''' Every property getter reads by index into the schema order built in
    ''' FundRaisingDonorViewList.InitializeSchema. Index 0 here is the first property added there,
    ''' MasterCustomerId.
    ''' </summary>
    Public Overridable ReadOnly Property MasterCustomerId() As String Implements IFundRaisingDonorView.MasterCustomerId
      Get
        Return Getter(0)
      End Get
    End Property
#End Region

#Region "Sub Customer Id"
    ''' <summary>
    ''' Reads position 1 and converts the Getter value to Integer on return, matching the
    ''' IntegerValuePropertyInfo in the schema.
    ''' </summary>
    Public Overridable ReadOnly Property SubCustomerId() As Integer Implements IFundRaisingDonorView.SubCustomerId
      Get
        Return Getter(1)
      End Get
    End Property
#End Region

#Region "First Name"
    Public Overridable ReadOnly Property FirstName() As String Implements IFundRaisingDonorView.FirstName
      Get
        Return Getter(2)
      End Get
    End Property
#End Region

#Region "Last Name"
    Public Overridable ReadOnly Property LastName() As String Implements IFundRaisingDonorView.LastName
      Get
        Return Getter(3)
      End Get
    End Property
#End Region

#Region "Search Name"
    Public Overridable ReadOnly Property SearchName() As String Implements IFundRaisingDonorView.SearchName
      Get
        Return Getter(4)
      End Get
    End Property
#End Region

#Region "Address1"
    Public Overridable ReadOnly Property Address1() As String Implements IFundRaisingDonorView.Address1
      Get
        Return Getter(5)
      End Get
    End Property
#End Region

#Region "City"
    Public Overridable ReadOnly Property City() As String Implements IFundRaisingDonorView.City
      Get
        Return Getter(6)
      End Get
    End Property
#End Region

#Region "State"
    Public Overridable ReadOnly Property State() As String Implements IFundRaisingDonorView.State
      Get
        Return Getter(7)
      End Get
    End Property
#End Region

#Region "Zip"
    Public Overridable ReadOnly Property Zip() As String Implements IFundRaisingDonorView.Zip
      Get
        Return Getter(8)
      End Get
    End Property
#End Region

#Region "Number Of Gifts"
    Public Overridable ReadOnly Property NumberOfGifts() As String Implements IFundRaisingDonorView.NumberOfGifts
      Get
        Return Getter(9)
      End Get
    End Property
#End Region

#Region "First Gift"
    ''' <summary>
    ''' Reads position 10 and converts the Getter value to Date, matching the DateValuePropertyInfo
    ''' declared for FirstGift.
    ''' </summary>
    Public Overridable ReadOnly Property FirstGift() As Date Implements IFundRaisingDonorView.FirstGift
      Get
        Return Getter(10)
      End Get
    End Property
#End Region

#Region "Last Gift"
    Public Overridable ReadOnly Property LastGift() As Date Implements IFundRaisingDonorView.LastGift
      Get
        Return Getter(11)
      End Get
    End Property
#End Region

#Region "Largest Gift"
    Public Overridable ReadOnly Property LargestGift() As String Implements IFundRaisingDonorView.LargestGift
      Get
        Return Getter(12)
      End Get
    End Property
#End Region

#Region "Avg Gift"
    Public Overridable ReadOnly Property AvgGift() As String Implements IFundRaisingDonorView.AvgGift
      Get
        Return Getter(13)
      End Get
    End Property
#End Region

#Region "Total To Date"
    Public Overridable ReadOnly Property TotalToDate() As String Implements IFundRaisingDonorView.TotalToDate
      Get
        ' Index 14 is the last of the fifteen schema positions, so any new property must be added
        ' at the end of the schema and use index 15.
        Return Getter(14)
      End Get
    End Property
#End Region

    ''' <summary>
    ''' Returns the bindable properties of the resolved item type in a fixed display order. The
    ''' attribute filter keeps only properties marked Bindable(True).
    ''' PropertyDescriptorCollection.Sort then returns a new collection with the named properties
    ''' first, in array order, followed by any remaining properties in alphabetical order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim attrs(0) As System.Attribute
      Dim pdc As System.ComponentModel.PropertyDescriptorCollection
      ' The upper bound of 14 gives fifteen slots, one per schema property, in the same order as
      ' the Getter indexes.
      Dim names(14) As String
      names(0) = "MasterCustomerId"
      names(1) = "SubCustomerId"
      names(2) = "FirstName"
      names(3) = "LastName"
      names(4) = "SearchName"
      names(5) = "Address1"
      names(6) = "City"
      names(7) = "State"
      names(8) = "Zip"
      names(9) = "NumberOfGifts"
      names(10) = "FirstGift"
      names(11) = "LastGift"
      names(12) = "LargestGift"
      names(13) = "AvgGift"
      names(14) = "TotalToDate"
      attrs(0) = New System.ComponentModel.BindableAttribute(True)
      ' Properties come from App.TypeCache for the registered implementation type, not from this
      ' class directly, so a subclass registered for the interface is described instead.
      pdc = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingDonorView)), attrs)
      Return pdc.Sort(names)
    End Function

#End Region

  End Class

End Namespace
