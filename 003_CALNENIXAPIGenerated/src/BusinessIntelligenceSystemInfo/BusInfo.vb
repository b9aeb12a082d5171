' Defines a typed collection and an item class for state dimension rows, built on the framework's
' BusinessObjectCollection and BusinessObject bases. The collection's InitializeClass resolves its
' list and item interfaces to concrete API types through Global.App. InitializeSchema describes
' ten properties mapped to columns of table BIS_DIM_STATE, and the item's accessors read and write
' values by those same property names through Getter and Setter. Fill(StateKey) narrows the filter
' to one key before calling the base Fill. Both PropertyDescriptors methods yield the item's
' bindable properties, so a property name must match across schema, accessors and the descriptor
' list.
Option Strict On
Option Explicit On
Option Infer Off

Imports CALNENIX
Imports CALNENIX.CIMS
Imports Microsoft.VisualBasic
Imports System.ComponentModel

Imports CALNENIX.API
Imports CALNENIX.API.BusinessIntelligenceSystemInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace BusinessIntelligenceSystemInfo

	''' <summary>
	''' A collection of Business Intelligence System Dim State objects
	''' </summary>
	<Serializable(), Description("A collection of Business Intelligence System Dim State objects"), Bindable(True), ListBindable(True)> _
	Public Class BusinessIntelligenceDimStates
		Inherits BusinessObjectCollection
		Implements IBusinessIntelligenceDimStates

#Region " Constructors "

#Region " Default Constructor "
		Public Sub New()
			MyBase.New()
		End Sub
#End Region

		''' <summary>
		''' Passes the org and org-unit ids straight to the base constructor; this class keeps no
		''' fields of its own for them.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

#Region " Constructor(Name As String) "

		''' <summary>
		''' A name given here survives, because InitializeClass only fills in the default name when
		''' Name is empty.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

#End Region

#Region " Serialization Constructor "

		''' <exclude/>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			' Needed for deserializing this Serializable type; all restoring of state is left to
			' the base constructor.
			MyBase.New(info, context)

		End Sub

#End Region

#End Region

#Region " InitializeClass "

		''' <exclude/>
		Protected Overrides Sub InitializeClass()
			' Name must not be Nothing at this point, since Length is read directly; an empty name
			' is replaced by the default, while any other name is kept.
			If Name.Length = 0 Then
				Name = "BusinessIntelligenceDimStates"
			End If
			Me.CALNENIXNamespace = CType(37, CALNENIX.Enumerations.NamespaceEnum)

			' The list and item types are looked up from their interfaces at run time rather than
			' naming the classes in this file, so items are created and cast as whatever type
			' Global.App returns for IBusinessIntelligenceDimState.
			Me._ListInterface = GetType(IBusinessIntelligenceDimStates)
			Me._ListType = Global.App.GetAPITypeForInterface(_ListInterface)

			Me._ItemInterface = GetType(IBusinessIntelligenceDimState)
			Me._ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

		End Sub

#End Region

		Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IBusinessIntelligenceDimState Implements IBusinessIntelligenceDimStates.Item
			Get
				' An out-of-range index returns Nothing instead of throwing: with 3 items, indexes
				' 0 to 2 return items, while -1 or 3 return Nothing. Because And does not
				' short-circuit, both comparisons always run, which is harmless here.
				If nIndex >= 0 And nIndex < Items.Count Then
					Return CType(Items(nIndex), IBusinessIntelligenceDimState)
				End If
				Return Nothing
			End Get
		End Property


#Region " Fill "

		Public Overridable Overloads Sub Fill(ByVal StateKey As String)
			' Clears earlier conditions so a filter from a previous fill does not combine with
			' this key.
			Filter.Reset()

			' The filter uses the schema property name "StateKey", not the column name STATE_KEY.
			Filter.Add("StateKey", StateKey)

			Fill()

		End Sub


#End Region

#Region " Add "

		''' <exclude/>
		Public Overloads Function Add(ByVal Item As IBusinessIntelligenceDimState) As Integer Implements IBusinessIntelligenceDimStates.Add
			' The returned index is Count - 1 taken after the add, which is the new item's
			' position only when the base appends it at the end.
			MyBase.Add(CType(Item, IBusinessObject))
			Return Me.Count - 1
		End Function

#End Region

#Region " AddNew "

		''' <exclude/>
		Public Shadows Function AddNew() As IBusinessIntelligenceDimState Implements IBusinessIntelligenceDimStates.AddNew
			' Shadows hides the untyped base AddNew so callers get the item interface; the cast
			' throws if the base returns an object not implementing it.
			Return CType(MyBase.AddNew(), IBusinessIntelligenceDimState)
		End Function

#End Region

#Region " CreateNew "

		''' <exclude/>
		Public Function CreateNew() As IBusinessIntelligenceDimState Implements IBusinessIntelligenceDimStates.CreateNew
			' Unlike AddNew, this builds the object through BaseCreateNew and sets IsNewObjectFlag
			' itself before returning it typed.
			Dim o As IBusinessObject = BaseCreateNew()
			o.IsNewObjectFlag = True
			Return CType(o, IBusinessIntelligenceDimState)
		End Function

#End Region

#Region " Remove "

		''' <exclude/>
		Public Overloads Sub Remove(ByVal Item As IBusinessIntelligenceDimState) Implements IBusinessIntelligenceDimStates.Remove
			MyBase.Remove(CType(Item, IBusinessObject))
		End Sub

#End Region

#Region " Schema "

		''' <exclude/>
		Protected Overrides Sub InitializeSchema()
			Dim prop As PropertyInfo

			' The schema is keyed by the list interface's full name. In each property below, Name
			' is the key that Getter, Setter and Filter use, and ColumnName is the database column
			' it maps to.
			Dim schema As ISchema = New Schema
			schema.Name = _ListInterface.FullName
			schema.ItemCaption = "Business Intelligence System Dim State"
			schema.TableName = "BIS_DIM_STATE"
			schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			prop = New StringValuePropertyInfo()
			With CType(prop, StringValuePropertyInfo)
				.Name = "StateKey"
				.ColumnName = "STATE_KEY"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "State Key"
				.Description = "State Key"
				.IsValueType = True
				.IsRequired = True
				' StateKey is the only property given a KeyPosition, so it alone forms the key; it
				' also allows at most 4 characters.
				.KeyPosition = 1
				.MaxLength = 4
				' Every property in this schema is PublicReadOnly, including the ones the item
				' class exposes with setters.
				.AccessModifier = AccessModifiers.PublicReadOnly

				.TypeRef = "int"

			End With
			schema.Add(prop)

			prop = New StringValuePropertyInfo()
			With CType(prop, StringValuePropertyInfo)
				.Name = "CountryCode"
				.ColumnName = "COUNTRY_CODE"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Country Code"
				.Description = "Country Code"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 5
				' Upper capitalization is set on CountryCode, StateCode, AddedBy and ChangedBy
				' only.
				.Capitalization = CapitalizationRuleEnum.Upper
				.AccessModifier = AccessModifiers.PublicReadOnly

				.TypeRef = "COUNTRY_CODE"

			End With
			schema.Add(prop)

			prop = New StringValuePropertyInfo()
			With CType(prop, StringValuePropertyInfo)
				.Name = "StateCode"
				.ColumnName = "STATE_CODE"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "State Code"
				.Description = "State Code"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 40
				.Capitalization = CapitalizationRuleEnum.Upper
				.AccessModifier = AccessModifiers.PublicReadOnly

				.TypeRef = "STATE_CODE"

			End With
			schema.Add(prop)

			prop = New StringValuePropertyInfo()
			With CType(prop, StringValuePropertyInfo)
				.Name = "Country"
				.ColumnName = "COUNTRY"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Country"
				.Description = "Country"
				' Country and State are the only descriptive columns left optional, each allowing
				' up to 8000 characters.
				.IsValueType = True
				.MaxLength = 8000
				.AccessModifier = AccessModifiers.PublicReadOnly

				.TypeRef = "varchar"

			End With
			schema.Add(prop)

			prop = New StringValuePropertyInfo()
			With CType(prop, StringValuePropertyInfo)
				.Name = "State"
				.ColumnName = "STATE"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "State"
				.Description = "State"
				.IsValueType = True
				.MaxLength = 8000
				.AccessModifier = AccessModifiers.PublicReadOnly

				.TypeRef = "varchar"

			End With
			schema.Add(prop)

			prop = New StringValuePropertyInfo()
			With CType(prop, StringValuePropertyInfo)
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added By"
				.Description = "Added By"
				.IsValueType = True
				' The added-by and added-on pair are required, while the changed-by and changed-on
				' pair below are not.
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Upper
				.AccessModifier = AccessModifiers.PublicReadOnly

				.TypeRef = "USER_ID"

			End With
			schema.Add(prop)

			prop = New DateValuePropertyInfo()
			With CType(prop, DateValuePropertyInfo)
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added On"
				.Description = "Added On"
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = AccessModifiers.PublicReadOnly

				.TypeRef = "datetime"

			End With
			schema.Add(prop)

			prop = New StringValuePropertyInfo()
			With CType(prop, StringValuePropertyInfo)
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Changed By"
				.Description = "Changed By"
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Upper
				.AccessModifier = AccessModifiers.PublicReadOnly

				.TypeRef = "USER_ID"

			End With
			schema.Add(prop)

			prop = New DateValuePropertyInfo()
			With CType(prop, DateValuePropertyInfo)
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Changed On"
				.Description = "Changed On"
				.IsValueType = True
				.AccessModifier = AccessModifiers.PublicReadOnly

				.TypeRef = "datetime"

			End With
			schema.Add(prop)

			prop = New LongValuePropertyInfo()
			With CType(prop, LongValuePropertyInfo)
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Concurrency Id"
				.Description = "Concurrency Id"
				.IsValueType = True
				.IsRequired = True
				' Starts at 0 and is bounded to 0 through 999999999999, which is twelve nines.
				.DefaultValue = 0
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.PublicReadOnly

				.TypeRef = "CONCURRENCY_ID"

			End With
			schema.Add(prop)

			' Registers the finished schema with the collection; a property missing here has no
			' column mapping for Getter, Setter or Filter.
			schemas.Add(schema)
		End Sub

#End Region

#Region " Overloaded Property Descriptor "

		''' <exclude/>
		''' <summary>
		''' Gets a property collection for the items of the BusinessIntelligenceDimStates collection
		''' </summary>
		''' <returns>A System.ComponentModel.PropertyDescriptorCollection object.</returns>
		Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim method As System.Reflection.MethodInfo
			Dim apiType As System.Type = Global.App.GetAPITypeForInterface(GetType(IBusinessIntelligenceDimState))
			' FlattenHierarchy lets a public shared PropertyDescriptors inherited by the item type
			' be found too; when none exists, TypeDescriptor's standard properties of that type
			' are returned instead.
			method = apiType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			If method Is Nothing Then
				Return TypeDescriptor.GetProperties(apiType)
			End If
			' The method is shared, so it is invoked with no target instance and no arguments.
			Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
		End Function

#End Region
	End Class

	''' <summary>
	''' Business Intelligence System Dim State
	''' </summary>
	<Serializable(), Description("Business Intelligence System Dim State")> _
	Public Class BusinessIntelligenceDimState
		Inherits BusinessObject
		Implements IBusinessIntelligenceDimState

#Region " Constructors "

#Region " Default Constructor "
		Public Sub New()
			MyBase.New()
		End Sub
#End Region

#Region " Constructor(Container) "

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container)

		End Sub

#End Region

#Region " Constructor(Container, DataRow) "

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)

		End Sub

#End Region

#Region " Constructor(Schema)"

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)

		End Sub

#End Region

#Region " Serialization Constructor "

		''' <exclude/>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)

		End Sub

#End Region

#End Region

		''' <summary>
		''' Ties each item back to the collection class that defines its schema.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(BusinessIntelligenceDimStates)
			End Get
		End Property

#Region " Properties "

		''' <summary>
		''' State Key
		''' </summary>
		''' <exclude />
		Public Overridable ReadOnly Property StateKey() As String Implements IBusinessIntelligenceDimState.StateKey
			Get
				' Values come from the base Getter by property name and are converted to the
				' declared type.
				Return CType(Getter("StateKey"), String)
			End Get
		End Property

		''' <summary>
		''' Country Code
		''' </summary>
		''' <exclude />
		Public Overridable Property CountryCode() As String Implements IBusinessIntelligenceDimState.CountryCode
			Get
				Return CType(Getter("CountryCode"), String)
			End Get
			Set(ByVal Value As String)
				' Writes go through the base Setter by the same property name used in the schema.
				Setter("CountryCode", Value)
			End Set
		End Property

		''' <summary>
		''' State Code
		''' </summary>
		''' <exclude />
		Public Overridable Property StateCode() As String Implements IBusinessIntelligenceDimState.StateCode
			Get
				Return CType(Getter("StateCode"), String)
			End Get
			Set(ByVal Value As String)
				Setter("StateCode", Value)
			End Set
		End Property

		''' <summary>
		''' Country
		''' </summary>
		''' <exclude />
		Public Overridable Property Country() As String Implements IBusinessIntelligenceDimState.Country
			Get
				Return CType(Getter("Country"), String)
			End Get
			Set(ByVal Value As String)
				Setter("Country", Value)
			End Set
		End Property

		''' <summary>
		''' State
		''' </summary>
		''' <exclude />
		Public Overridable Property State() As String Implements IBusinessIntelligenceDimState.State
			Get
				Return CType(Getter("State"), String)
			End Get
			Set(ByVal Value As String)
				Setter("State", Value)
			End Set
		End Property

		''' <summary>
		''' Added By
		''' </summary>
		''' <exclude />
		Public Overridable ReadOnly Property AddedBy() As String Implements IBusinessIntelligenceDimState.AddedBy
			Get
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property

		''' <summary>
		''' Added On
		''' </summary>
		''' <exclude />
		Public Overridable ReadOnly Property AddedOn() As Date Implements IBusinessIntelligenceDimState.AddedOn
			Get
				' If Getter yields Nothing, the conversion gives the default Date value rather
				' than throwing; the Long conversion for ConcurrencyId likewise gives 0.
				Return CType(Getter("AddedOn"), Date)
			End Get
		End Property

		''' <summary>
		''' Changed By
		''' </summary>
		''' <exclude />
		Public Overridable ReadOnly Property ChangedBy() As String Implements IBusinessIntelligenceDimState.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property

		''' <summary>
		''' Changed On
		''' </summary>
		''' <exclude />
		Public Overridable ReadOnly Property ChangedOn() As Date Implements IBusinessIntelligenceDimState.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), Date)
			End Get
		End Property

		''' <summary>
		''' Concurrency Id
		''' </summary>
		''' <exclude />
		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IBusinessIntelligenceDimState.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property

#End Region

#Region " Overloaded Property Descriptor "

		''' <exclude/>
		''' <summary>
		''' Gets a property collection for the BusinessIntelligenceDimState object
		''' </summary>
		''' <returns>A System.ComponentModel.PropertyDescriptorCollection object.</returns>
		''' <remarks>
		''' This property collection will include any custom properties defined in the
		''' metadata schema.
		''' </remarks>
		Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' An upper bound of 9 makes ten slots, one for each schema property in the same order;
			' this array fixes the order of the returned descriptors.
			Dim properties(9) As String
			Dim attributes(0) As Attribute
			properties(0) = "StateKey"
			properties(1) = "CountryCode"
			properties(2) = "StateCode"
			properties(3) = "Country"
			properties(4) = "State"
			properties(5) = "AddedBy"
			properties(6) = "AddedOn"
			properties(7) = "ChangedBy"
			properties(8) = "ChangedOn"
			properties(9) = "ConcurrencyId"

			' Only properties marked Bindable(True) are returned by the type cache.
			attributes(0) = New BindableAttribute(True)

			' The item type is resolved from its interface as in InitializeClass, and Sort
			' arranges the cached descriptors by the names array above.
			Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IBusinessIntelligenceDimState)), attributes).Sort(properties)
		End Function

#End Region

	End Class

End Namespace
