' Loads read-only order balance rows from the ORDER_BALANCE_EBIZ_VW database view through the base
' business-object framework, as a list class and an item class. InitializeClass looks up the list
' and item types from their interfaces, and InitializeSchema then describes each view column, with
' four of them marked as key positions. Fill puts those four keys into the filter before it calls
' the base Fill. Each item reads its values through Getter by property name, and those names are
' the same strings set as Name in the schema. Both classes expose PropertyDescriptors: the list's
' version finds the item's version by reflection and calls it.
Imports System
Imports CALNENIX.API.Core
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace OrderInfo

	''' <summary>
	''' Typed collection of order balance view items, marked bindable so it can serve as a
	''' data-binding list source.
	''' </summary>
	<Serializable()> _
	<ListBindable(True), Bindable(True)> _
	<Description("A collection of Order Balance Ebiz View objects")> _
	Public Class OrderBalanceEbizViewList
		Inherits BusinessObjectCollection
		Implements CALNENIX.API.OrderInfo.IOrderBalanceEbizViewList
		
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
		''' The serialization constructor lets the base class restore the collection from
		''' SerializationInfo when it is deserialized.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub
		
		''' <summary>
		''' The name is set only when none was given, so a Name passed to a constructor is kept.
		''' InitializeSchema reads _ListInterface.FullName, so it relies on this method having run
		''' first.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			If Me.Name.Length = 0 Then Me.Name = "OrderBalanceEbizViewList"
			CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.OrderInfo
			_ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderBalanceEbizViewList) 
			' The concrete list and item types are looked up from the interfaces at run time
			' rather than named directly here.
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderBalanceEbizView)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderBalanceEbizView
			Get 
				' An out-of-range index returns Nothing instead of throwing, so callers must check
				' the result. For example, index -1, or index Count on a list of three items, both
				' give Nothing.
				If (nIndex >= 0 And nIndex < Items.Count) Then
					Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.OrderInfo.IOrderBalanceEbizView)
				End If
				Return Nothing
			End Get
		End Property

		''' <summary>
		''' The four filter values line up with the four key columns, KeyPosition 1 to 4. The
		''' integer is turned into a string with CStr, so 7 becomes "7".
		''' </summary>
		Overridable Overloads Sub Fill(ByVal BillMasterCustomerId As String, ByVal BillSubCustomerId As Integer, ByVal OrganizationId As String, ByVal OrganizationUnitId As String)
			Filter.Reset()
			Filter.Add("BillMasterCustomerId", BillMasterCustomerId)
			Filter.Add("BillSubCustomerId", CStr(BillSubCustomerId))
	
			Filter.Add("OrganizationId", OrganizationId)
			Filter.Add("OrganizationUnitId", OrganizationUnitId)
			Fill()
		End Sub 

		''' <summary>
		''' Returns Count - 1, the last position, as the index of the item just added.
		''' </summary>
		Public Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderBalanceEbizView) As Integer
 	 		MyBase.Add(CType(Item, IBusinessObject)) 
			Return Count - 1
		End Function
		
		Public Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderBalanceEbizView
 	 		Return CType(MyBase.AddNew, CALNENIX.API.OrderInfo.IOrderBalanceEbizView)
		End Function
		
		''' <summary>
		''' Unlike AddNew, the object comes from BaseCreateNew and is flagged as new here. This
		''' method never calls Add.
		''' </summary>
		Public Overloads Function CreateNew() As CALNENIX.API.OrderInfo.IOrderBalanceEbizView
 	 		Dim result as IBusinessObject =  MyBase.BaseCreateNew()
			result.IsNewObjectFlag = True
			Return CType(result, CALNENIX.API.OrderInfo.IOrderBalanceEbizView)
		End Function
		
		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderBalanceEbizView)
 	 		MyBase.Remove(CType(Item, IBusinessObject))
		End Sub
		
		Protected Overrides Sub InitializeSchema()
			Dim mySchema As ISchema
			Dim aStringValuePropertyInfo As StringValuePropertyInfo
			Dim aIntegerValuePropertyInfo As IntegerValuePropertyInfo
			Dim aDecimalValuePropertyInfo As DecimalValuePropertyInfo
			Dim aCodePropertyInfo As CodePropertyInfo
			mySchema = New Schema()
			mySchema.Name = _ListInterface.FullName
			mySchema.ItemCaption = "Order Balance Ebiz View"
			mySchema.TableName = "ORDER_BALANCE_EBIZ_VW"
			' CBool("False") evaluates to False, so the primary search group is turned off for
			' this view.
			mySchema.UsePrimarySearchGroup = CBool("False")
			mySchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

			aStringValuePropertyInfo = New StringValuePropertyInfo()
			With aStringValuePropertyInfo
				.Name = "BillMasterCustomerId"
				.ColumnName = "BILL_MASTER_CUSTOMER_ID"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Bill Master Customer Id"
				.Description = "Bill Master Customer Id"
				.IsValueType = True
				.IsRequired = True
				' BillMasterCustomerId, BillSubCustomerId, OrganizationId and OrganizationUnitId
				' take key positions 1 to 4, in that order, to form the composite key.
				.KeyPosition = 1
				' The maximum length comes from runtime parameters rather than a fixed number.
				' Together with the prefix direction and the '0' character, the settings ask for
				' left zero padding; with a length of 6, "123" would become "000123".
				.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.LeadingCapital
				.PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.Prefix
				.PaddingCharacter = "0"c
				.PaddingPrefix =  ""
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "CUSTOMER_ID"
			End With
			mySchema.Add(aStringValuePropertyInfo)

			aIntegerValuePropertyInfo = New IntegerValuePropertyInfo()
			With aIntegerValuePropertyInfo
				.Name = "BillSubCustomerId"
				.ColumnName = "BILL_SUB_CUSTOMER_ID"
				.Type = GetType(Integer)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Bill Sub Customer Id"
				.Description = "Bill Sub Customer Id"
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 2
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "SUB_SEQUENCE"
			End With
			mySchema.Add(aIntegerValuePropertyInfo)

			aDecimalValuePropertyInfo = New DecimalValuePropertyInfo()
			With aDecimalValuePropertyInfo
				.Name = "BaseBalanceAmount"
				.ColumnName = "BASE_BALANCE_AMOUNT"
				.Type = GetType(Decimal)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Base Balance Amount"
				.Description = "Base Balance Amount"
				.IsValueType = True
				' The range allows 13 integer digits and 2 decimal places in either sign, so
				' 9999999999999.99 is the largest accepted magnitude.
				.MinValue = CDec("-9999999999999.99")
				.MaxValue = CDec("9999999999999.99")
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "AMOUNT"
			End With
			mySchema.Add(aDecimalValuePropertyInfo)

			aStringValuePropertyInfo = New StringValuePropertyInfo()
			With aStringValuePropertyInfo
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Organization Id"
				.Description = "Organization Id"
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 3
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.LeadingCapital
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "ORG"
			End With
			mySchema.Add(aStringValuePropertyInfo)

			aStringValuePropertyInfo = New StringValuePropertyInfo()
			With aStringValuePropertyInfo
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
				.Caption = "Organization Unit Id"
				.Description = "Organization Unit Id"
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 4
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.LeadingCapital
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "ORG"
			End With
			mySchema.Add(aStringValuePropertyInfo)

			' Currency is a code property typed as AppCode rather than a plain string. The "Type"
			' parameter ties it to the CURRENCY code type.
			aCodePropertyInfo = New CodePropertyInfo()
			With aCodePropertyInfo
				.Name = "CurrencyCode"
				.ColumnName = "CURRENCY_CODE"
				.IsValueType = True
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
				.Type = GetType(CALNENIX.API.Core.AppCode)
				.Caption = "Currency"
				.Description = "Currency Code"
				.IsRequired = True
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadOnly
				.Parameters.Add(New CodeParameter("Type", "CURRENCY", False))
			End With
			mySchema.Add(aCodePropertyInfo)

			' The schema only takes effect once it is added to Schemas. Every property must be
			' added to mySchema before this line.
			Schemas.Add(mySchema)
		End Sub

		''' <summary>
		''' The item type is resolved from its interface, and a public static PropertyDescriptors is
		''' searched for, including inherited ones because of FlattenHierarchy. If none exists,
		''' plain TypeDescriptor properties are returned. Invoke gets Nothing for both the target
		''' and the arguments because the method is shared and takes no parameters.
		''' </summary>
		Public shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim theType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderBalanceEbizView))
			Dim aMethod As MethodInfo = theType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
			If aMethod Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(theType)
			End If
			Return CType(aMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
		End Function
	End Class


	''' <summary>
	''' A single read-only row of the view, with one property per schema column.
	''' </summary>
	<Serializable()> _	
	<Description("Order Balance Ebiz View")> _
	Public Class OrderBalanceEbizView
		Inherits BusinessObject 
		Implements CALNENIX.API.OrderInfo.IOrderBalanceEbizView

		Public Sub New()			
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub
		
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
		''' Links the item back to the collection class that holds it.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType As Type
			Get
				Return GetType(OrderBalanceEbizViewList)
			End Get
		End Property 
		
		Overridable ReadOnly Property BillMasterCustomerId() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceEbizView.BillMasterCustomerId
			Get
				' Values from Getter are converted with CStr, CInt or CDec. By VB rules, a Nothing
				' value gives Nothing for strings and 0 for numbers.
				Return CStr(Me.Getter("BillMasterCustomerId")) 
			End Get
		End Property
		
		Overridable ReadOnly Property BillSubCustomerId() As Integer Implements CALNENIX.API.OrderInfo.IOrderBalanceEbizView.BillSubCustomerId
			Get
				Return CInt(Me.Getter("BillSubCustomerId")) 
			End Get
		End Property
		
		Overridable ReadOnly Property CurrencyCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderBalanceEbizView.CurrencyCode
			Get
				Return CType(Me.Getter("CurrencyCode"),CALNENIX.API.Core.ICode) 
			End Get
		End Property
		
		''' <summary>
		''' Passes True as the extra Getter argument and converts the result to String, while
		''' CurrencyCode casts the plain Getter result to ICode. This property is not Overridable,
		''' unlike the others.
		''' </summary>
		ReadOnly Property CurrencyCodeString() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceEbizView.CurrencyCodeString
			Get
				Return CStr(Me.Getter("CurrencyCode", True)) 
			End Get
		End Property
		
		Overridable ReadOnly Property BaseBalanceAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderBalanceEbizView.BaseBalanceAmount
			Get
				Return CDec(Me.Getter("BaseBalanceAmount")) 
			End Get
		End Property
		
		Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceEbizView.OrganizationId
			Get
				Return CStr(Me.Getter("OrganizationId")) 
			End Get
		End Property
		
		Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceEbizView.OrganizationUnitId
			Get
				Return CStr(Me.Getter("OrganizationUnitId")) 
			End Get
		End Property

		''' <summary>
		''' Only properties marked Bindable(True) are kept. Sort with a name array puts those names
		''' first in the listed order, so bound grids show the columns in the same order as the
		''' schema's key-first layout.
		''' </summary>
		Public shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim aPropertyNames() As String = New String() {"BillMasterCustomerId", "BillSubCustomerId", "CurrencyCode", "BaseBalanceAmount", "OrganizationId", "OrganizationUnitId"}
			Dim aFilterAttributes() As Attribute = new Attribute(){New System.ComponentModel.BindableAttribute(True)}
			Dim propertyCollection As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderBalanceEbizView)), aFilterAttributes)
			Return propertyCollection.Sort(aPropertyNames)
		End Function
	End Class

End Namespace
