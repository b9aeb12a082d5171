' Defines a list type and an item type for rate-structure default-rate records kept in the
' RATE_STRUCTURE_DEFAULT_RATE table. The collection holds the schema. InitializeClass resolves the
' concrete list and item types through App.GetAPITypeForInterface. InitializeSchema uses the
' _ListInterface set there to name the schema, and describes each column, the five-part key and
' the Products child list. Items read and write values through the base Getter and Setter by
' schema property name, and both PropertyDescriptors methods expose the item's properties for data
' binding.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ProductInfo

	''' <summary>
	''' Represents a collection of <see cref="CALNENIX.API.ProductInfo.IRateStructureDefaultRate">RateStructureDefaultRate</see> objects.
	''' </summary>
	<Serializable(), Bindable(True), ListBindable(True), ComponentModel.Description("A collection of RateStructureDefaultRate objects.")> _
	Public Class RateStructureDefaultRates
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements API.ProductInfo.IRateStructureDefaultRates

#Region " Constructors "


		''' <summary>
		''' Default constructor
		''' </summary>
		''' <remarks></remarks>
		Public Sub New()
			' Parameterless construction defers all setup to the base collection; the type
			' identity comes later from InitializeClass.
			MyBase.New()
		End Sub

		''' <summary>
		''' Passes the organization and org unit straight to the base collection.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Builds the collection as a named member of a parent business object, as when it serves
		''' as a child list.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Required for XML/Binary deserialization.
		''' </summary>
		''' <param name="info"></param>
		''' <param name="context"></param>
		''' <remarks>Support for .NET deserialization.</remarks>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

		''' <summary>
		''' Sets the collection's identity before use: a default name, the ProductInfo namespace,
		''' and the list and item interfaces with their concrete types. InitializeSchema depends on
		''' this, since it reads _ListInterface.FullName.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			' Only fills the name when it is empty, so a name given through the (Name,
			' ParentObject) constructor is kept.
			If Name.Length = 0 Then Name = "RateStructureDefaultRates"
			CALNENIXNamespace = Enumerations.NamespaceEnum.ProductInfo
			_ListInterface = GetType(API.ProductInfo.IRateStructureDefaultRates)
			' The concrete type is resolved from the interface at run time, not hard-coded, so the
			' API layer decides which class stands behind each interface.
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(API.ProductInfo.IRateStructureDefaultRate)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub


		''' <summary>
		''' Typed indexer over the base items. An index outside 0 to Count - 1 gives Nothing instead
		''' of throwing. For example, with 3 items, index 3 and index -1 both return Nothing.
		''' </summary>
		Default Public ReadOnly Property Item(ByVal nIndex As Integer) As API.ProductInfo.IRateStructureDefaultRate _
		Implements API.ProductInfo.IRateStructureDefaultRates.Item
			Get
				' `And` evaluates both comparisons here, which is harmless because neither one
				' touches the list.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return CType(MyBase.Item(nIndex), API.ProductInfo.IRateStructureDefaultRate)
				End If
				Return Nothing
			End Get
		End Property

		''' <summary>
		''' Loads the single record matching a full key. It resets the filter, adds one condition
		''' for each of the five key properties by schema name, then runs the parameterless Fill
		''' with those conditions.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal RateStructure As String, ByVal Subsystem As String, ByVal DefaultRateCode As String)
			Filter.Reset()
			Filter.Add("OrganizationId", OrganizationId)
			Filter.Add("OrganizationUnitId", OrganizationUnitId)
			Filter.Add("RateStructure", RateStructure)
			Filter.Add("DefaultRateCode", DefaultRateCode)
			Filter.Add("Subsystem", Subsystem)
			Me.Fill()
		End Sub

		''' <summary>
		''' Adds through the base collection and reports Count - 1, the last index after the add.
		''' With two items already present the result is 2.
		''' </summary>
		Public Overloads Function Add(ByVal Item As API.ProductInfo.IRateStructureDefaultRate) As Integer _
		Implements API.ProductInfo.IRateStructureDefaultRates.Add
			MyBase.Add(Item)
			Return Count - 1
		End Function

		''' <summary>
		''' Delegates to the base AddNew and casts the result to the item interface.
		''' </summary>
		Public Overloads Function AddNew() As API.ProductInfo.IRateStructureDefaultRate _
		Implements API.ProductInfo.IRateStructureDefaultRates.AddNew
			Return CType(MyBase.AddNew, API.ProductInfo.IRateStructureDefaultRate)
		End Function

		''' <summary>
		''' Gets a fresh object from BaseCreateNew and marks it new with IsNewObjectFlag before
		''' returning it. Unlike AddNew, this method itself calls no Add.
		''' </summary>
		Public Overloads Function CreateNew() As API.ProductInfo.IRateStructureDefaultRate _
		Implements API.ProductInfo.IRateStructureDefaultRates.CreateNew
			Dim obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew
			obj.IsNewObjectFlag = True
			Return CType(obj, API.ProductInfo.IRateStructureDefaultRate)
		End Function

		''' <summary>
		''' Typed wrapper so callers remove by the item interface; the base Remove does the work.
		''' </summary>
		Public Overloads Sub Remove(ByVal Item As API.ProductInfo.IRateStructureDefaultRate) Implements API.ProductInfo.IRateStructureDefaultRates.Remove
			MyBase.Remove(Item)
		End Sub

#Region " Schema "

		''' <summary>
		''' Builds the one schema for this list and registers it in Schemas. Each property info maps
		''' a property name used by the item's Getter/Setter to a column, type, caption and rules.
		''' The names here must match the accessor strings in RateStructureDefaultRate.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim s As Core.ISchema = New Core.Schema()
			With s
				' Names the schema after the list interface's full name, so _ListInterface must be
				' set already.
				.Name = _ListInterface.FullName
				.ItemCaption = "Rate Structure Default Rate"
				.TableName = "RATE_STRUCTURE_DEFAULT_RATE"
				.DatabaseObjectType = DatabaseObjectTypeEnum.Table
				' objects
				Dim vpiOrganizationId As New StringValuePropertyInfo
				' First key part. KeyPosition 1 to 5 spread over OrganizationId,
				' OrganizationUnitId, RateStructure, Subsystem and DefaultRateCode makes up the
				' record key. Organization ids are required, at most 8 characters, and
				' upper-cased.
				With vpiOrganizationId
					.Name = "OrganizationId"
					.ColumnName = "ORG_ID"
					.Type = GetType(String)
					.PropertyType = PropertyTypeEnum.ValueProperty
					.Caption = "Organization"
					.Description = "This value property displays the organization ID."
					.IsValueType = True
					.IsRequired = True
					.KeyPosition = 1
					.MaxLength = 8
					.Capitalization = CapitalizationRuleEnum.Upper
					.AccessModifier = AccessModifiers.Private
					.TypeRef = "ORG"
				End With
				.Add(vpiOrganizationId)
				Dim vpiOrganizationUnitId As New StringValuePropertyInfo
				' Second key part, with the same 8-character, upper-case, required rules as the
				' organization id.
				With vpiOrganizationUnitId
					.Name = "OrganizationUnitId"
					.ColumnName = "ORG_UNIT_ID"
					.Type = GetType(String)
					.PropertyType = PropertyTypeEnum.ValueProperty
					.Caption = "Org Unit"
					.Description = "This value property displays the Org Unit ID."
					.IsValueType = True
					.IsRequired = True
					.KeyPosition = 2
					.MaxLength = 8
					.Capitalization = CapitalizationRuleEnum.Upper
					.AccessModifier = AccessModifiers.Private
					.TypeRef = "ORG"
				End With
				.Add(vpiOrganizationUnitId)
				Dim vpiAddedBy As New StringValuePropertyInfo
				' Audit column for the creating user, limited to 20 upper-case characters. It is
				' required, and the item exposes it read-only.
				With vpiAddedBy
					.Name = "AddedBy"
					.ColumnName = "ADDOPER"
					.Type = GetType(String)
					.PropertyType = PropertyTypeEnum.ValueProperty
					.Caption = "Added by"
					.Description = "This value property displays the name of the person who created the record."
					.IsValueType = True
					.IsRequired = True
					.MaxLength = 20
					.Capitalization = CapitalizationRuleEnum.Upper
					.AccessModifier = AccessModifiers.Private
					.TypeRef = "USER_ID"
				End With
				.Add(vpiAddedBy)
				Dim vpiAddedOn As New DateValuePropertyInfo
				' Creation date audit column. It has no IsRequired, so the schema does not demand
				' it.
				With vpiAddedOn
					.Name = "AddedOn"
					.ColumnName = "ADDDATE"
					.Type = GetType(Date)
					.PropertyType = PropertyTypeEnum.ValueProperty
					.Caption = "Added on"
					.Description = "This value property displays the date the record was created."
					.IsValueType = True
					.AccessModifier = AccessModifiers.Private
					.TypeRef = "datetime"
				End With
				.Add(vpiAddedOn)
				Dim vpiChangedBy As New StringValuePropertyInfo
				' Last-modifying user, 20 upper-case characters. Unlike AddedBy it is not
				' required.
				With vpiChangedBy
					.Name = "ChangedBy"
					.ColumnName = "MODOPER"
					.Type = GetType(String)
					.PropertyType = PropertyTypeEnum.ValueProperty
					.Caption = "Modified by"
					.Description = "This value property displays the name of the person who last modified the record."
					.IsValueType = True
					.MaxLength = 20
					.Capitalization = CapitalizationRuleEnum.Upper
					.AccessModifier = AccessModifiers.Private
					.TypeRef = "USER_ID"
				End With
				.Add(vpiChangedBy)
				Dim vpiChangedOn As New DateValuePropertyInfo
				' Last-modified date, exposed read-only on the item.
				With vpiChangedOn
					.Name = "ChangedOn"
					.ColumnName = "MODDATE"
					.Type = GetType(Date)
					.PropertyType = PropertyTypeEnum.ValueProperty
					.Caption = "Modified on"
					.Description = "This value property displays the date the record was last modified."
					.IsValueType = True
					.AccessModifier = AccessModifiers.Private
					.TypeRef = "datetime"
				End With
				.Add(vpiChangedOn)
				Dim vpiConcurrencyId As New LongValuePropertyInfo
				' Concurrency counter stored as Long with a range of 0 to 999,999,999,999, twelve
				' nines. The item exposes it read-only.
				With vpiConcurrencyId
					.Name = "ConcurrencyId"
					.ColumnName = "CONCURRENCY_ID"
					.Type = GetType(Long)
					.PropertyType = PropertyTypeEnum.ValueProperty
					.Caption = "Concurrency ID"
					.Description = "This value property displays the concurrency ID."
					.IsValueType = True
					.MinValue = 0
					.MaxValue = 999999999999
					.AccessModifier = AccessModifiers.Private
					.TypeRef = "CONCURRENCY_ID"
				End With
				.Add(vpiConcurrencyId)
				Dim vpiDefaultRateStuctureRateFlag As New BooleanValuePropertyInfo
				' Boolean flag column. The schema property name keeps the spelling "Stucture",
				' which the item accessor and descriptor ordering repeat, so all three must change
				' together.
				With vpiDefaultRateStuctureRateFlag
					.Name = "DefaultRateStuctureRateFlag"
					.ColumnName = "DEF_RATE_STRUCTURE_RATE_FLAG"
					.Type = GetType(Boolean)
					.PropertyType = PropertyTypeEnum.ValueProperty
					.Caption = "Default Rate Code"
					.Description = "This value property allows for the setting of the Default Rate Code."
					.IsValueType = True
					.AccessModifier = AccessModifiers.Private
					.TypeRef = "datetime"
				End With
				.Add(vpiDefaultRateStuctureRateFlag)
                Dim vpiRateStructure As New CodePropertyInfo
                ' Third key part, typed as a RateStructureList code. Required.
                With vpiRateStructure
                    .Name = "RateStructure"
                    .ColumnName = "RATE_STRUCTURE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.CodeProperty
                    .Type = GetType(RateStructureList)
                    .Caption = "Rate Structure"
                    .Description = "This code property displays the Rate Structure."
                    .KeyPosition = 3
                    .IsRequired = True
                    .AccessModifier = AccessModifiers.Private
                End With
				.Add(vpiRateStructure)
				Dim vpiDefaultRateCode As New CodePropertyInfo
				' Fifth key part and the rate code itself. IsReadOnly.OnUpdate marks it read-only
				' on update, so it is set when the record is created.
				With vpiDefaultRateCode
					.Name = "DefaultRateCode"
					.ColumnName = "DEFAULT_RATE_CODE"
					.IsValueType = True
					.PropertyType = PropertyTypeEnum.CodeProperty
					.Type = GetType(AppCode)
					.Caption = "Rate Code"
					.Description = "This code property displays the Rate Code."
					.KeyPosition = 5
					.IsRequired = True
					.IsReadOnly.OnUpdate = True
					.AccessModifier = AccessModifiers.Private
					' The rate code's list takes two parameters: one named Subsystem tied to
					' "Subsystem", and one named Type with the value RATE.
					.Parameters.Add(New CodeParameter("Subsystem", "Subsystem", True))
					.Parameters.Add(New CodeParameter("Type", "RATE", False))
				End With
				.Add(vpiDefaultRateCode)
                Dim vpiSubsystem As New CodePropertyInfo
                ' Fourth key part, an AppSubsystem code. Like the rate code, it is read-only on
                ' update, so changing it means a different key.
                With vpiSubsystem
                    .Name = "Subsystem"
                    .ColumnName = "SUBSYSTEM"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.CodeProperty
                    .Type = GetType(AppSubsystem)
                    .Caption = "Subsystem"
                    .Description = "This code property displays the Subsystem."
                    .KeyPosition = 4
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .AccessModifier = AccessModifiers.Private
                    ' Gives the subsystem code list a product_flag parameter of "Y".
                    .Parameters.Add(New CodeParameter("product_flag", "Y", False))
                End With
				.Add(vpiSubsystem)
				Dim ipiProducts As New ListPropertyInfo
				' Child list of product rate codes with no column of its own. It is linked through
				' the relationship pairs below and marked as the Master side of the relationship.
				With ipiProducts
                    .Name = "Products"
                    .Type = GetType(API.ProductInfo.IProductRateCodes)
					.PropertyType = PropertyTypeEnum.ListProperty
					.Caption = "Products"
					.Description = "This list property displays the products."
					.IsValueType = False
					.Relationship.TargetCollectionInterface = GetType(API.ProductInfo.IProductRateCodes)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    ' Matches this record's RateStructure to the child's RateStructure, and its
                    ' DefaultRateCode to the child's RateCode. ValuePropogationFlags.None is
                    ' passed for both pairs.
                    .Relationship.Add(New RelationshipPair("RateStructure", "RateStructure", True, Enumerations.ValuePropogationFlags.None))
                    .Relationship.Add(New RelationshipPair("DefaultRateCode", "RateCode", True, Enumerations.ValuePropogationFlags.None))
                    .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Master
                    .AccessModifier = AccessModifiers.Private
				End With
				.Add(ipiProducts)
				Dim vpiIsProductExistsForRate As New BooleanValuePropertyInfo
				' Transient property with no ColumnName and a default of False. The item reads it
				' from its own field, not through Getter.
				With vpiIsProductExistsForRate
					.Name = "IsProductExistsForRate"
					.Type = GetType(Boolean)
					.PropertyType = PropertyTypeEnum.ValueProperty
					.Caption = "IsProductExistsForRate"
					.Description = "This transient is TRUE if a product exists for the rate structure."
					.IsValueType = True
					.AccessModifier = AccessModifiers.Private
					.DefaultValue = False
				End With
				.Add(vpiIsProductExistsForRate)
			End With
			' Registers the finished schema with the collection; until this runs, the names used
			' by the item accessors have nothing to resolve against.
			Schemas.Add(s)
		End Sub

#End Region

		''' <summary>
		''' Returns binding descriptors for the item type, not for the list. It looks for a public
		''' static PropertyDescriptors method on the concrete item type, including inherited ones
		''' via FlattenHierarchy.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

			Dim ot As Type = App.GetAPITypeForInterface(GetType(API.ProductInfo.IRateStructureDefaultRate))
			Dim pi As System.Reflection.MethodInfo = ot.GetMethod("PropertyDescriptors", _
			 Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or _
			  Reflection.BindingFlags.FlattenHierarchy)
			' Without such a method, it falls back to the plain TypeDescriptor properties of the
			' item type, with no ordering or filtering.
			If pi Is Nothing Then
				Return TypeDescriptor.GetProperties(ot)
			End If
			' Invokes the static method with no target and no arguments, and casts its result.
			Return CType(pi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)

		End Function

	End Class

	''' <summary>
	''' Single rate-structure default-rate record. Its values are held by the base business object
	''' and reached by schema property name through Getter and Setter.
	''' </summary>
	<Serializable(), ComponentModel.Description("Rate Structure Default Rate")> _
	Public Class RateStructureDefaultRate
		Inherits CALNENIX.API.Core.BusinessObject
		Implements API.ProductInfo.IRateStructureDefaultRate


#Region " Constructors "

		''' <summary>
		''' Default constructor
		''' </summary>
		''' <remarks></remarks>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Special internal constructor for use when creating a new object and adding it to 
		''' a collection (typically in the data access).  This constructor is used
		''' internally by the framework and not intended for use in your application code
		''' </summary>
		''' <param name="Container"></param>
		''' <remarks>For internal framework use only.</remarks>
		Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
			' Links the new object to its container with no data row.
			MyBase.New(Container, Nothing)
		End Sub

		''' <summary>
		''' Special internal constructor for use when refreshing an existing object (typically
		''' from the data access).  This constructor is used
		''' internally by the framework and not intended for use in your application code
		''' </summary>
		''' <param name="Container">The parent collection</param>
		''' <param name="row">A data row containing the new values.</param>
		''' <remarks>For internal framework use only.</remarks>
		Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
			' Same as the container constructor, but the object starts from the values in Row.
			MyBase.New(Container, Row)
		End Sub

		''' <summary>
		''' Special internal constructor used to "birth" a <see cref="RateStructureDefaultRate">RateStructureDefaultRate</see> object.
		''' </summary>
		''' <param name="Schema">A custom <see cref="ISchema">schema</see> for the object.</param>
		''' <remarks>For internal framework use only</remarks>
		Public Sub New(ByVal Schema As Core.ISchema)
			' Builds the object against the given schema instead of one found through a container.
			MyBase.New(Schema)
		End Sub

		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

		''' <summary>
		''' Ties the item back to its list type, so code holding only an item can find the
		''' collection class that owns its schema.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				Return GetType(RateStructureDefaultRates)
			End Get
		End Property

#Region " Property Accessors "

		''' <summary>
		''' This value property displays the organization ID.
		''' </summary>
		<Browsable(False)> _
		Public Overridable Property OrganizationId() As String Implements API.ProductInfo.IRateStructureDefaultRate.OrganizationId
			Get
				' Each accessor casts the untyped Getter result to the declared type. A stored
				' value of another type makes the cast throw.
				Return CType(Getter("OrganizationId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationId", Value)
			End Set
		End Property

		''' <summary>
		''' This value property displays the Org Unit ID.
		''' </summary>
		<Browsable(False)> _
		Public Overridable Property OrganizationUnitId() As String Implements API.ProductInfo.IRateStructureDefaultRate.OrganizationUnitId
			Get
				Return CType(Getter("OrganizationUnitId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationUnitId", Value)
			End Set
		End Property

		''' <summary>
		''' This code property displays the Rate Structure.
		''' </summary>
		<Browsable(False)> _
		Public Overridable Property RateStructure() As API.Core.ICode Implements API.ProductInfo.IRateStructureDefaultRate.RateStructure
			Get
                ' Returns the rate structure as a code object, whose string form is available
                ' through RateStructureString.
                Return CType(Getter("RateStructure"), ICode)
			End Get
            Set(ByVal Value As API.Core.ICode)
				Setter("RateStructure", Value)
			End Set
		End Property

        ''' <summary>
        ''' String view of RateStructure. The getter reads it through the Getter overload with True
        ''' and returns it as a String.
        ''' </summary>
        Public Property RateStructureString() As String Implements API.ProductInfo.IRateStructureDefaultRate.RateStructureString
            Get
                Return CType(Getter("RateStructure", True), String)
            End Get
            Set(ByVal Value As String)
                ' Resolves the string through the list of the current code object, so
                ' RateStructure must already hold a code object before this setter is used.
                Me.RateStructure = Me.RateStructure.List(Value).ToCodeObject
            End Set
        End Property

		''' <summary>
		''' This code property displays the Rate Code.
		''' </summary>
		<Browsable(False)> _
		Public Overridable Property DefaultRateCode() As API.Core.ICode Implements API.ProductInfo.IRateStructureDefaultRate.DefaultRateCode
			Get
                ' Code object for the rate code. The schema makes it part of the key and read-only
                ' on update.
                Return CType(Getter("DefaultRateCode"), API.Core.ICode)
			End Get
            Set(ByVal Value As API.Core.ICode)
				Setter("DefaultRateCode", Value)
			End Set
		End Property
		''' <summary>
		''' This code property displays the Rate Code.
		''' </summary>
        Public Property DefaultRateCodeString() As String Implements API.ProductInfo.IRateStructureDefaultRate.DefaultRateCodeString
            Get
                ' String form of the rate code, read the same way as RateStructureString.
                Return CType(Getter("DefaultRateCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' Also looks the value up through the current DefaultRateCode's list, so that
                ' property must not be Nothing here.
                Me.DefaultRateCode = Me.DefaultRateCode.List(Value).ToCodeObject
            End Set
        End Property
		''' <summary>
		''' This value property displays the name of the person who created the record.
		''' </summary>
		<Browsable(False)> _
		Public Overridable ReadOnly Property AddedBy() As String Implements API.ProductInfo.IRateStructureDefaultRate.AddedBy
			Get
				' Audit values have getters only; they are never assigned through this class.
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property

		''' <summary>
		''' This value property displays the date the record was created.
		''' </summary>
		<Browsable(False)> _
		Public Overridable ReadOnly Property AddedOn() As Date Implements API.ProductInfo.IRateStructureDefaultRate.AddedOn
			Get
				Return CType(Getter("AddedOn"), Date)
			End Get
		End Property

		''' <summary>
		''' This value property displays the name of the person who last modified the record.
		''' </summary>
		<Browsable(False)> _
		Public Overridable ReadOnly Property ChangedBy() As String Implements API.ProductInfo.IRateStructureDefaultRate.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property

		''' <summary>
		''' This value property displays the date the record was last modified.
		''' </summary>
		<Browsable(False)> _
		Public Overridable ReadOnly Property ChangedOn() As Date Implements API.ProductInfo.IRateStructureDefaultRate.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), Date)
			End Get
		End Property

		''' <summary>
		''' This value property displays the concurrency ID.
		''' </summary>
		<Browsable(False)> _
		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.ProductInfo.IRateStructureDefaultRate.ConcurrencyId
			Get
				' Concurrency value from the schema's Long column, read-only here.
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property

		''' <summary>
		''' This value property allows for the setting of the Default Rate Code.
		''' </summary>
		<Browsable(False)> _
		Public Overridable Property DefaultRateStuctureRateFlag() As Boolean Implements API.ProductInfo.IRateStructureDefaultRate.DefaultRateStuctureRateFlag
			Get
				Return CType(Getter("DefaultRateStuctureRateFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				' Stored under the "Stucture" spelling, matching the schema entry.
				Setter("DefaultRateStuctureRateFlag", Value)
			End Set
		End Property

		''' <summary>
		''' This code property displays the Subsystem.
		''' </summary>
		<Browsable(False)> _
		Public Overridable Property Subsystem() As API.Core.ICode Implements API.ProductInfo.IRateStructureDefaultRate.Subsystem
			Get
                Return CType(Getter("Subsystem"), ICode)
			End Get
            Set(ByVal Value As API.Core.ICode)
				Setter("Subsystem", Value)
			End Set
		End Property

        Public Property SubsystemString() As String Implements API.ProductInfo.IRateStructureDefaultRate.SubsystemString
            Get
                ' String form of the subsystem code via the Getter overload with True.
                Return CType(Getter("Subsystem", True), String)
            End Get
            Set(ByVal Value As String)
                ' Same lookup pattern as the other string setters, through the current Subsystem
                ' code's list.
                Me.Subsystem = Me.Subsystem.List(Value).ToCodeObject
            End Set
        End Property

		''' <summary>
		''' This transient is TRUE if a product exists for the rate structure.
		''' </summary>
		Public Overridable ReadOnly Property IsProductExistsForRate() As Boolean Implements API.ProductInfo.IRateStructureDefaultRate.IsProductExistsForRate
			Get
				' Reads the Friend field, not the schema-backed store, so only code in this
				' assembly can change the value, and it starts as False.
				Return _IsProductExistsForRate
			End Get
		End Property

		''' <summary>
		''' This list property displays the products.
		''' </summary>
		Public Overridable ReadOnly Property Products() As API.ProductInfo.IProductRateCodes Implements API.ProductInfo.IRateStructureDefaultRate.Products
			Get
				' The child product rate codes, tied to this record by rate structure and rate
				' code as set up in the schema relationship.
				Return CType(Getter("Products"), API.ProductInfo.IProductRateCodes)
			End Get
		End Property

#End Region

		''' <summary>
		''' Gives the descriptors of bindable properties on the concrete item type, with the listed
		''' names first in the given order. PropertyDescriptorCollection.Sort places any property
		''' missing from the list, such as Products, after those, in default order.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

			Dim astrOrder() As String = {"OrganizationId", "OrganizationUnitId", "RateStructure", "DefaultRateCode", _
			  "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "DefaultRateStuctureRateFlag", _
			  "Subsystem"}
			' One-element filter, so only properties marked Bindable(True) come back from the type
			' cache.
			Dim aAttr(0) As Attribute
			aAttr(0) = New BindableAttribute(True)
			Dim pdc As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface( _
			  GetType(API.ProductInfo.IRateStructureDefaultRate)), aAttr)
			Return pdc.Sort(astrOrder)

		End Function

#Region " Fields "

		''' <summary>
		''' Backing value for IsProductExistsForRate, kept apart from the Getter/Setter store; it is
		''' False until assembly code sets it.
		''' </summary>
		Friend _IsProductExistsForRate As Boolean

#End Region

	End Class

End Namespace
