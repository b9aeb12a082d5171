Imports CALNENIX
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization
Imports CALNENIX.API
Imports CALNENIX.API.ListOfValues
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.API.ProductInfo
Imports System.ComponentModel
Namespace ExhibitionInfo	
	''' <summary>
	''' A collection of ExhibitionSpaceReductionFee objects.
	''' </summary>
	<Serializable(), Description("A collection of ExhibitionSpaceReductionFee objects."), Bindable(true), ListBindable(true)> _
	Public Class ExhibitionSpaceReductionFees
		Inherits BusinessObjectCollection
		Implements IExhibitionSpaceReductionFees
		
		#Region " Class Level Constructors "
		
		''' <summary>
		''' Creates a new ExhibitionSpaceReductionFee collection object. This constructor is used when the collection is nested within another object or collection. If the
		''' collection is class level or is a stand alone collection then the preferred constructor is the New(ByVal OrgId as STring, ByVal OrgUnitId as String) constructor as it provide for tenancy.
		''' </summary>
		Public Sub New ()
			MyBase.New
		End Sub
		
		''' <summary>
		''' Create a new ExhibitionSpaceReductionFee collection object. This constructor is used if the collection is class level or is a stand alone collection. Otherwise the
		''' preferred constructor is the New(ByVal Name as String, ByVal Parent as BusinessObject) constructor as it supports business rule inheritence.
		''' </summary>
		''' <param name="OrgId">The OrganizationId of the tenant to which this collection belongs.</param>
		''' <param name="OrgUnitId">The OrganizationUnitId of the tenant to which this collection belongs.</param>
		Public Sub New (OrgId As String, OrgUnitId As String)
			' Tenancy comes from OrgId and OrgUnitId here; the parameterless constructor passes
			' neither.
			MyBase.New(OrgId, OrgUnitId)
		End Sub
		
		''' <summary>
		''' Create a new ExhibitionSpaceReductionFee collection object. This constructor is used if the collection is nested within another object or collection.
		''' If the collection is class level or stand alone then the preferred constructor is the New(ByVal OrgID as String, ByVal OrgUnitId as String) constructor as
		''' it supports tenancy.
		''' </summary>
		''' <param name="Name">The name of the instance of the collection.</param>
		''' <param name="ParentObject">The object to which this collection belongs.</param>
		Public Sub New (Name As String, ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub
		
		#End Region 
		
			#Region " Serialization "
		
		''' <summary>
		''' Creates a new instance of the ExhibitionSpaceReductionFee object by deserializing it from long term storage or the network.
		''' </summary>
		''' <param name="info"></param>
		''' <param name="context"></param>
		Public Sub New (ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub
		
		#End Region 
		
		#Region " Class Methods "
		
		''' <summary>
		''' Initializes the class instance and its properties from reflection attributes.
		''' </summary>		
		Protected Overrides Sub InitializeClass()
			
			' Keeps a name given through New(Name, ParentObject) and only sets the default when
			' the name is empty. Name must not be Nothing here, since reading Length on Nothing
			' throws.
			If Me.Name.Length = 0 Then
				Me.Name = "ExhibitionSpaceReductionFees"
			End If
			Me.CALNENIXNamespace = NamespaceEnum.ExhibitionInfo
			Me._ListInterface = GetType(IExhibitionSpaceReductionFees)
			' The concrete list and item types are resolved from the interfaces through App, so
			' they may differ from this class and its item class.
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(IExhibitionSpaceReductionFee)
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
		End Sub
		
		''' <summary>
		''' Item Indexer
		''' </summary>
		''' <value>An instance of IExhibitionSpaceReductionFee</value>
		''' <returns></returns>
		Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IExhibitionSpaceReductionFee Implements IExhibitionSpaceReductionFees.Item
			Get
				' Out-of-range indexes, negative or at least Count, return Nothing instead of
				' throwing, so callers must check for Nothing.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return CType(MyBase.Item(nIndex), IExhibitionSpaceReductionFee)
				End If
				Return Nothing
			End Get
		End Property
		
		''' <summary>
		''' Filters the collection down to one item and fills the collection
		''' </summary>		
		Public Overridable Overloads Sub Fill(ByVal ProductId As Long, ByVal EffectiveBeginDate As Date) 
			' Clears earlier criteria so a previous Fill does not carry its filter over into this
			' one.
			Me.Filter.Reset()
			Me.Filter.Add("ProductId", CStr(ProductId))
			' ProductId and EffectiveBeginDate are key positions 1 and 2 in InitializeSchema,
			' which is why this narrows the fill to one item. CStr formats the date with the
			' current culture and leaves out the time when it is midnight.
			Me.Filter.Add("EffectiveBeginDate", CStr(EffectiveBeginDate))
			Me.Fill
		End Sub
		
		
		''' <summary>
		''' Adds an item to the collection. Raises a CancelEventArgs event before the item has been added and an ItemAdded event afterwards.
		''' </summary>
		''' <param name="item">The item to be added.</param>
		''' <return>The index to the newly added item</return>
		''' <remarks>Integer</remarks>
		Public Shadows Function Add (Item As IExhibitionSpaceReductionFee) As Integer Implements IExhibitionSpaceReductionFees.Add
			MyBase.Add(Item)
			' The index is Count - 1 read after the add, so it is the new item's index only when
			' the base appended the item at the end.
			Return(Me.Count - 1)
		End Function
		
		''' <summary>
		''' Adds a new item to the collection. Raises an ItemAdding and an ItemAdded event.
		''' </summary>
		''' <returns></returns>
		''' <remarks>ExhibitionSpaceReductionFee</remarks>
		Public Shadows Function AddNew As IExhibitionSpaceReductionFee Implements IExhibitionSpaceReductionFees.AddNew
			Return(CType(MyBase.AddNew, IExhibitionSpaceReductionFee))
		End Function
		
		''' <summary>
		''' Creates a New item of the correct type for the collection and returns it to the caller. The item is not added to the collection until the caller calls Add.
		''' </summary>
		''' <returns></returns>
		''' <remarks>ExhibitionSpaceReductionFee</remarks>
		Public Shadows Function CreateNew As IExhibitionSpaceReductionFee Implements IExhibitionSpaceReductionFees.CreateNew
			Dim bo As IBusinessObject = MyBase.BaseCreateNew()
			' Marked as new so it is treated as a new record. It stays out of the collection until
			' Add is called.
			bo.IsNewObjectFlag = True
			Return(CType(bo, IExhibitionSpaceReductionFee))
		End Function
		
		''' <summary>
		''' Removes an item from the collection. If the item was created at the UI layer then it is up to the caller to dispose of it after removing it from the collection. 
		''' If the item was obtained from the DataPortal then the DataPortal will handle its disposition.
		''' </summary>
		''' <param name="Item"></param>
		''' <remarks/>
		Public Shadows Sub Remove(Item As IExhibitionSpaceReductionFee) Implements IExhibitionSpaceReductionFees.Remove
			MyBase.Remove(Item)
		End Sub	
		
		''' <summary>
		''' Initializes the schema for the class. This is used	by the constructor to initialize the segment schema collection.
		''' This is implemented as a virtual method to support inheritance.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			
			Dim s As ISchema = New Core.Schema()
			' The schema is named from _ListInterface, so this relies on InitializeClass having
			' set it.
			s.Name = Me._ListInterface.FullName
			s.ItemCaption = "Exhibition Space Reduction Fee"
			s.TableName = "XBT_SPACE_REDUCTION_FEE"
			s.DatabaseObjectType = DatabaseObjectTypeEnum.Table
			
			Dim vp0 As LongValuePropertyInfo = New LongValuePropertyInfo
			With vp0
				.Name = "ProductId"
				.ColumnName = "PRODUCT_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Product ID"
				.Description = "This value property displays the product ID."
				.IsValueType = True
				.IsRequired = True
				' ProductId is part of the key and is read-only on update, so an existing row's
				' key cannot be changed through it.
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 1
				.MinValue = 0
				' Range 0 to 999,999,999,999, which is twelve digits.
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "NUMERIC_ID"
			End With
			s.Add(vp0)
			
			Dim vp1 As DateValuePropertyInfo = New DateValuePropertyInfo
			With vp1
				.Name = "EffectiveBeginDate"
				.ColumnName = "EFFECTIVE_BEGIN_DATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Valid from"
				.Description = "This value property displays the effective begin date."
				.IsValueType = True
				.IsRequired = True
				' EffectiveBeginDate is required and is the second key part.
				.KeyPosition = 2
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			s.Add(vp1)
			
			Dim vp2 As DateValuePropertyInfo = New DateValuePropertyInfo
			With vp2
				.Name = "EffectiveEndDate"
				.ColumnName = "EFFECTIVE_END_DATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Valid thru"
				.Description = "This value property displays the effective end date."
				' EffectiveEndDate is neither required nor part of the key, so it may be left
				' empty.
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			s.Add(vp2)
			
			Dim vp3 As DecimalValuePropertyInfo = New DecimalValuePropertyInfo
			With vp3
				.Name = "PenaltyPercentage"
				.ColumnName = "PENALTY_PERCENTAGE"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Penalty"
				.Description = "This value property displays the percentage fee you will be penalized for reducing the size of your booth."
				.IsValueType = True
				.IsRequired = True
				' The range allows negative values. The limits are plus or minus 999.999, three
				' digits on each side of the point.
				.MinValue = -999.999D
				.MaxValue = 999.999D
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "PERCENTAGE"
			End With
			s.Add(vp3)
			
			Dim vp4 As StringValuePropertyInfo = New StringValuePropertyInfo
			With vp4
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				' AddedBy is required, while ChangedBy is not.
				.IsRequired = True
				.MaxLength = 20
				' Stored in upper case and capped at 20 characters, matching ChangedBy.
				.Capitalization = CapitalizationRuleEnum.ToUpper
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			s.Add(vp4)
			
			Dim vp5 As DateValuePropertyInfo = New DateValuePropertyInfo
			With vp5
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			s.Add(vp5)
			
			Dim vp6 As StringValuePropertyInfo = New StringValuePropertyInfo
			With vp6
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.ToUpper
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			s.Add(vp6)
			
			Dim vp7 As DateValuePropertyInfo = New DateValuePropertyInfo
			With vp7
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Modified on"
				.Description = "This value property displasy the date the record was last modified."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			s.Add(vp7)
			
			Dim vp8 As LongValuePropertyInfo = New LongValuePropertyInfo
			With vp8
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "CONCURRENCY_ID"
			End With
			s.Add(vp8)
			
			Dim vp9 As ListPropertyInfo = New ListPropertyInfo
			With vp9
				.Name = "ProductInfo"
				.Type = GetType(IProduct)
				.PropertyType = PropertyTypeEnum.SingleReferenceProperty
				.Caption = "Product Information"
				.Description = "This list property displays information about the product."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IProducts)
				' MinOccurs 0 and MaxOccurs 1 mean a fee refers to at most one product and may
				' refer to none.
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				' Pairs the fee's ProductId with the product's ProductId; this pair is the only
				' link between the two.
				.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True,ValuePropogationFlags.Initialization))
				.Relationship.RelationshipType = RelationshipTypeEnum.MasterDetail
				.AccessModifier = AccessModifiers.Public
			End With
			s.Add(vp9)
			
			' Added once, after all properties are built, so the schema is complete when it is
			' registered.
			Me.Schemas.Add(s)
		End Sub
		
		''' <summary>
		''' Returns a PropertyDescriptorCollection of this objet.  This method return all of the
		''' properties that have the Bindable(True) attribute set as part of their declaration.
		''' </summary>
	    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim t As Type = App.GetAPITypeForInterface(GetType(IExhibitionSpaceReductionFee))
			' FlattenHierarchy with Static finds a public shared PropertyDescriptors declared on
			' the item type or a base class. GetMethod by name alone throws
			' AmbiguousMatchException if more than one overload exists.
			Dim m As Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
			if m is Nothing
				' Fallback when the item type has no such method. This returns every property,
				' without the Bindable filter or the fixed order.
				Return TypeDescriptor.GetProperties(t)
			End If
			' Invoked with no instance and no arguments, so the method found must be shared and
			' take no parameters.
			Return CType(m.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End Function	
	
		#End Region
	End Class
	
End Namespace
