' Holds a typed, bindable collection of marketing market search view items read from a database
' view, built on BusinessObjectCollection. InitializeClass names the list and resolves the
' concrete list and item types from their interfaces. InitializeSchema then describes each view
' column as a property-info entry and registers the schema, so it needs InitializeClass to have
' set _ListInterface first. Fill(RowNumber) replaces the shared Filter criteria before calling the
' base Fill, and the typed Item, Add, AddNew, CreateNew and Remove members wrap base members and
' cast to IMarketingMarketSearchView. The shared PropertyDescriptors lets binding code obtain item
' properties without holding an instance.
Imports CALNENIX.API.Core
Imports CALNENIX.API.MarketingInfo
Imports CALNENIX.Enumerations
Imports System.Reflection
Imports System.ComponentModel

Namespace MarketingInfo
	
    ''' <summary>
    ''' A collection of Marketing Market Search View objects
    ''' </summary>
    <Serializable(),  _
    ComponentModel.ListBindable(true),  _
    ComponentModel.Bindable(true),  _
    ComponentModel.Description("A collection of Marketing Market Search View objects")>  _
    Public Class MarketingMarketSearchViewList
        Inherits BusinessObjectCollection
        Implements IMarketingMarketSearchViewList
		
		#Region " Constructors "
			
		''' <summary>
		''' Creates an empty List.
        ''' </summary>  
        Public Sub New()
            MyBase.New()
		End Sub
		
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(ByVal Name As String, ByVal ParentObject as IBusinessObject) ' typically the parent is a person.
            MyBase.New(name, ParentObject)
		End Sub
				
		''' <summary>
		''' Deserialization constructor: it hands the serialized state to the base constructor so
		''' the list can be rebuilt from a stream, as the Serializable attribute on the class
		''' implies.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
		
		#End Region
        	
		#Region " Initialization Code "
		
		Protected Overrides Sub InitializeClass()
            ' A Name passed to a constructor is kept, and the type name is used only when Name is
            ' empty; Name must not be Nothing here, since its Length is read.
            If Name.Length = 0 Then
                Name = "MarketingMarketSearchViewList"
            End If
            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MarketingInfo
            _ListInterface = GetType(IMarketingMarketSearchViewList)
            ' The concrete list and item types are looked up from the interfaces rather than named
            ' directly, so they are whatever App maps these interfaces to at run time.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IMarketingMarketSearchView)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub
		
		#End Region
		
		#Region " List Business Methods "
		Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IMarketingMarketSearchView
			Get
                ' An out-of-range index returns Nothing instead of throwing: with 3 items, Item(3)
                ' and Item(-1) both give Nothing, while Item(2) returns the last item.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), IMarketingMarketSearchView)
                Else
                    Return Nothing
                End If
			End Get
		End Property
		
        Public Overridable Overloads Sub Fill(ByVal RowNumber As String)

            ' Reset clears any earlier criteria, so the query filters on RowNumber alone; without
            ' it, criteria from a previous Fill would still apply. For example, Fill("5") leaves a
            ' single entry RowNumber = "5" before the parameterless Fill runs.
            Filter.Reset()

            Filter.Add("RowNumber", RowNumber)

            Fill()
		End Sub

		Public Overloads Function Add(ByVal Item as IMarketingMarketSearchView ) as Integer
			MyBase.Add(Item)
			' The returned index assumes the base Add appends at the end: adding to a list of 2
			' items makes Count 3 and returns 2.
			Return Count - 1
		End Function
		
		Public Overloads Function AddNew() as IMarketingMarketSearchView
			' The cast routes through BindingList(Of IBusinessObject).AddNew, which creates the
			' item and adds it to the list, so bound controls see the new row.
			Return CType(CType(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), IMarketingMarketSearchView)
		End Function
		
		Public Overloads Function CreateNew() as IMarketingMarketSearchView
			' Unlike AddNew, this path does not go through BindingList.AddNew; the object from
			' BaseCreateNew is flagged with IsNewObjectFlag before it is returned.
			Dim bo As IBusinessObject  = MyBase.BaseCreateNew() ' no other way currently
			bo.IsNewObjectFlag = true
			Return CType(bo, IMarketingMarketSearchView)
		End Function

Public Overloads Sub Remove(ByVal Item as IMarketingMarketSearchView )
	MyBase.Remove(Item)
End Sub
		#End Region
		#Region " ListInfo "

Protected Overrides Sub InitializeSchema() 
Dim schema as ISchema 
schema  = Nothing
	schema = New CALNENIX.API.Core.Schema()
	' The schema name is the full name of the list interface, which is null until InitializeClass
	' has run.
	schema.Name = _ListInterface.FullName
	schema.ItemCaption = "Marketing Market Search View"
	schema.TableName = "MKT_MARKET_SEARCH_VW"
	' The table name refers to a database view, and DatabaseObjectType records that.
	schema.DatabaseObjectType = DatabaseObjectTypeEnum.View
	Dim scp as StringValuePropertyInfo 
		scp = New StringValuePropertyInfo()
		With scp
.Name = "RowNumber"
.ColumnName = "RowNumber"
.Type = GetType(String)
.PropertyType = PropertyTypeEnum.Normal
.Caption = "Row Number"
.Description = "Row Number"
.IsValueType = True
' RowNumber is the only property with a KeyPosition, which makes it the key column. It is also the
' column that Fill(RowNumber) filters on.
.KeyPosition = 1
.MaxLength = 8000
.AccessModifier =  AccessModifiers.Public
.TypeRef = "varchar"
end with
schema.Add(scp)
	Dim psp as StringValuePropertyInfo
	psp = New StringValuePropertyInfo()
	With psp
.Name = "Organization"
.ColumnName = "ORG_ID"
.Type = GetType(String)
.PropertyType = PropertyTypeEnum.Normal
.Caption = "Organization"
.Description = "Organization"
.IsValueType =True
.MaxLength =8
.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.FirstLetterIsCapitalized
.AccessModifier = AccessModifiers.Public
' TypeRef names the column's domain type; both organization columns share the same domain and the
' 8-character limit.
.TypeRef = "ORG"
end with
schema.Add(psp)
	Dim asp as StringValuePropertyInfo
	asp = New StringValuePropertyInfo()
	With asp
.Name = "OrganizationUnit"
.ColumnName = "ORG_UNIT_ID"
.Type = GetType(String)
.PropertyType = PropertyTypeEnum.Normal
.Caption = "Organization Unit"
.Description = "Organization Unit"
.IsValueType =True
.MaxLength =8
.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.FirstLetterIsCapitalized
.AccessModifier = AccessModifiers.Public
.TypeRef = "ORG"
end with
schema.Add(asp)
Dim csp as StringValuePropertyInfo
	csp = New StringValuePropertyInfo()
	With csp
.Name = "MarketCode"
.ColumnName = "MARKET_CODE"
.Type = GetType(String)
.PropertyType = PropertyTypeEnum.Normal
.Caption = "Market"
.Description = "Market"
.IsValueType =True
.MaxLength =24
.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.FirstLetterIsCapitalized
.AccessModifier = AccessModifiers.Public
.TypeRef = "CODE_CODE"
end with
schema.Add(csp)
Dim dsp as StringValuePropertyInfo
	dsp = New StringValuePropertyInfo()
	With dsp
.Name = "Description"
.ColumnName = "DESCRIPTION"
.Type = GetType(String)
.PropertyType = PropertyTypeEnum.Normal
.Caption = "Description"
.Description = "Description"
.IsValueType =True
.MaxLength =255
.AccessModifier = AccessModifiers.Public
.TypeRef = "LONG_DESCRIPTION"
end with
schema.Add(dsp)
Dim esp as BooleanValuePropertyInfo
esp = New BooleanValuePropertyInfo()
	With esp
.Name = "ActiveFlag"
.ColumnName = "ACTIVE_FLAG"
.Type = GetType(Boolean)
.PropertyType = PropertyTypeEnum.Normal
.Caption = "Active"
.Description = "Active"
.IsValueType = True
.AccessModifier = AccessModifiers.Public
.TypeRef = "YES_NO"
end with
schema.Add(esp)
	Dim fsp As DateValuePropertyInfo
	fsp = New DateValuePropertyInfo()
	With fsp
.Name = "ValidFrom"
.ColumnName = "VALID_FROM"
.Type = GetType(DateTime)
.PropertyType = PropertyTypeEnum.Normal
.Caption = "Valid From"
.Description = "Valid From"
.IsValueType =True
.AccessModifier = AccessModifiers.Public
.TypeRef = "datetime"
end with
schema.Add(fsp)
	Dim gsp As DateValuePropertyInfo
	gsp = New DateValuePropertyInfo()
	With gsp
.Name = "ValidTo"
.ColumnName = "VALID_TO"
.Type = GetType(DateTime)
.PropertyType = PropertyTypeEnum.Normal
.Caption = "Valid To"
.Description = "Valid To"
.IsValueType =True
.AccessModifier = AccessModifiers.Public
.TypeRef = "datetime"
end with
schema.Add(gsp)
	Dim hsp As DateValuePropertyInfo
	hsp = New DateValuePropertyInfo()
	With hsp
.Name = "MarketDate"
.ColumnName = "MARKET_DATE"
.Type = GetType(DateTime)
.PropertyType = PropertyTypeEnum.Normal
.Caption = "Market Date"
.Description = "Market Date"
.IsValueType =True
.AccessModifier = AccessModifiers.Public
.TypeRef = "datetime"
end with
schema.Add(hsp)
Dim isp as StringValuePropertyInfo
	isp = New StringValuePropertyInfo()
	With isp
.Name = "AgencyMasterCustomer"
.ColumnName = "AGENCY_MAST_CUST"
.Type = GetType(String)
.PropertyType = PropertyTypeEnum.Normal
.Caption = "Agency Master Customer"
.Description = "Agency Master Customer"
.IsValueType =True
' Unlike the other string columns, this maximum length is not fixed. It comes from the runtime
' customer ID length, and values are set to be padded on the left with the character '0'.
.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.FirstLetterIsCapitalized
.PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
.PaddingCharacter = "0"c
.PaddingPrefix = ""
.AccessModifier = AccessModifiers.Public
.TypeRef = "CUSTOMER_ID"
end with
schema.Add(isp)
Dim jsp as IntegerValuePropertyInfo
	jsp = New IntegerValuePropertyInfo()
	With jsp
.Name = "AgencySubCustomer"
.ColumnName = "AGENCY_SUB_CUST"
.Type = GetType(Integer)
.PropertyType = PropertyTypeEnum.Normal
.Caption = "Agency Sub Customer"
.Description = "Agency Sub Customer"
.IsValueType =True
' Sub-customer numbers are limited to the range 0 through 999.
.MinValue = 0
.MaxValue = 999
.AccessModifier = AccessModifiers.Public
.TypeRef = "SUB_SEQUENCE"
end with
schema.Add(jsp)
Dim ksp as DecimalValuePropertyInfo   
	ksp = New DecimalValuePropertyInfo()  
	With ksp
.Name = "MarketingCost"
.ColumnName = "MARKETING_COST"
.Type = GetType(Decimal)
.PropertyType = PropertyTypeEnum.Normal
.Caption = "Marketing Cost"
.Description = "Marketing Cost"
.IsValueType =True
' Marketing cost may not be negative and is capped at 999999999.00.
.MinValue = 0.00
.MaxValue = 999999999.00
.AccessModifier = AccessModifiers.Public
.TypeRef = "AMOUNT"
end with
schema.Add(ksp)
Dim ssp as StringValuePropertyInfo
	ssp = New StringValuePropertyInfo()
	With ssp
.Name = "Subsystem"
.ColumnName = "SUBSYSTEM" 
.Type = GetType(String)
.PropertyType = PropertyTypeEnum.Normal 
.Caption = "Subsystem"
.Description = "Subsystem"
.IsValueType =True
' Subsystem is the only property in this schema marked as required.
.IsRequired = True 
.MaxLength =4 
.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.FirstLetterIsCapitalized 
.AccessModifier = AccessModifiers.Public  
.TypeRef = "SUBSYSTEM_CODE" 
end with
schema.Add(ssp)
Dim ysp as StringValuePropertyInfo
	ysp = New StringValuePropertyInfo()
	With ysp
.Name = "ParentProduct"
.ColumnName = "PARENT_PRODUCT"
.Type = GetType(String)
.PropertyType = PropertyTypeEnum.Normal
.Caption = "Parent Product"
.Description = "Parent Product"
.IsValueType =True
.MaxLength =24
.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.FirstLetterIsCapitalized
.AccessModifier = AccessModifiers.Public
.TypeRef = "CODE_CODE"
end with
schema.Add(ysp)
Dim Tsp As StringValuePropertyInfo
	Tsp = New StringValuePropertyInfo()
	With Tsp
		.Name = "ProductCode"
        .ColumnName = "PRODUCT_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Normal
        .Caption = "Product"
        .Description = "Product"
        .IsValueType = True
        .MaxLength = 24
		.AccessModifier = AccessModifiers.Public
		.TypeRef = "Code_code"
	end with
schema.Add(Tsp)
' Campaign, department and promotion are lookup properties typed as AppCode rather than plain
' strings. Each one is narrowed by a Subsystem parameter of "MKT" and a Type parameter that names
' its own code list.
Dim Usp As New CodePropertyInfo
With Usp
.Name = "CampaignCode"
.ColumnName = "CAMPAIGN_CODE"
.IsValueType = True
.PropertyType = PropertyTypeEnum.Lookup
.Type  = GetType(CALNENIX.API.Core.AppCode)
.Caption = "Campaign"
.Description = "Campaign Code"
.AccessModifier = AccessModifiers.Public
.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "MKT", False))
' The Type parameter decides which code list this lookup draws from; here it is CAMPAIGN, while
' the two lookups below use DEPARTMENT and PROMOTION with the same subsystem.
.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "CAMPAIGN", False))
End With
schema.Add(Usp)
Dim Vsp As New CodePropertyInfo
With Vsp
.Name = "DepartmentCode"
.ColumnName = "DEPARTMENT_CODE"
.IsValueType = True
.PropertyType = PropertyTypeEnum.Lookup
.Type  = GetType(CALNENIX.API.Core.AppCode)
.Caption = "Department"
.Description = "Department Code"
.AccessModifier = AccessModifiers.Public
.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "MKT", False))
.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "DEPARTMENT", False))
End With
schema.Add(Vsp)
Dim Wsp As New CodePropertyInfo
With Wsp
.Name = "PromotionCode"
.ColumnName = "PROMOTION_CODE"
.IsValueType = True
.PropertyType = PropertyTypeEnum.Lookup
.Type  = GetType(CALNENIX.API.Core.AppCode)
.Caption = "Promotion"
.Description = "Promotion Code"
.AccessModifier = AccessModifiers.Public
.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "MKT", False))
.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "PROMOTION", False))
end with
schema.Add(Wsp)
' The finished schema takes effect only once it is added to schemas; any column left out above is
' simply absent from the list's description.
schemas.Add(schema)
end sub	
	''' <summary>
	''' Resolves the item type through App and prefers that type's own public shared
	''' PropertyDescriptors method. FlattenHierarchy lets an inherited shared method count as well.
	''' Because the method is invoked with a Nothing target and no arguments, it must be shared and
	''' take no parameters.
	''' </summary>
	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
	Dim t As System.Type
	Dim m as MethodInfo
	t = App.GetAPITypeForInterface(GetType(IMarketingMarketSearchView))
	m = t.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
	If (m is Nothing) Then
	' When the item type has no such method, the standard TypeDescriptor reflection over the
	' resolved type supplies the properties instead.
	Return System.ComponentModel.TypeDescriptor.GetProperties(t)
	Else
	Return CType(m.Invoke(Nothing, Nothing),System.ComponentModel.PropertyDescriptorCollection)
	End If
	End Function
  		#End Region
    End Class
	
End Namespace
