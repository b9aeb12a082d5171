' Defines the bindable collection of application postal codes and describes how each item maps to
' the APP_POSTAL_CODE table. InitializeClass resolves the list and item interfaces to their API
' types. InitializeSchema then uses the list interface name to build one schema of ten properties
' with columns, limits, keys and casing rules, and registers it in Schemas. The typed members cast
' between IApplicationPostalCode and the base IBusinessObject around the inherited collection
' calls. Fill narrows loading to one postal code and city. PropertyDescriptors hands descriptor
' lookup to the item type.
Option Strict On
Option Explicit On
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.ComponentModel
Namespace ApplicationInfo


	<Serializable> _
	<ListBindable(True)> _
	<Bindable(True)> _
	<Description("A collection of ApplicationPostalCode objects.")> _
	Public Class ApplicationPostalCodes
		Inherits BusinessObjectCollection
		Implements CALNENIX.API.ApplicationInfo.IApplicationPostalCodes

#Region " Constructors "
		Public Sub New()
			MyBase.New()
		End Sub
		''' <summary>
		''' Passes the organisation and unit identifiers straight to the base collection.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Protected Overrides Sub InitializeClass()
			' Sets the default name only when none was given, so a name supplied through the Name
			' constructor is kept.
			If Me.Name.Length = 0 Then Me.Name = "ApplicationPostalCodes"
			Me.CALNENIXNamespace = NamespaceEnum.ApplicationInfo
			Me._ListInterface = GetType(IApplicationPostalCodes)
			' The concrete list and item types come from App.GetAPITypeForInterface rather than
			' being hard-coded, so they follow whatever type App maps to each interface.
			Me._ListType = App.GetAPITypeForInterface(_ListInterface)
			Me._ItemInterface = GetType(IApplicationPostalCode)
			Me._ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub
#End Region

#Region " Public Properties "
		Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IApplicationPostalCode Implements CALNENIX.API.ApplicationInfo.IApplicationPostalCodes.Item
			Get
				' Out-of-range indexes return Nothing instead of throwing. With three items,
				' Item(3) and Item(-1) both give Nothing. And evaluates both sides, which is
				' harmless here.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return CType(MyBase.Item(nIndex), IApplicationPostalCode)
				End If
				Return Nothing
			End Get
		End Property

		Public Overridable Overloads Sub Fill(ByVal PostalCode As String, ByVal City As String) Implements CALNENIX.API.ApplicationInfo.IApplicationPostalCodes.Fill
			' Resets the filter first so criteria from an earlier Fill do not pile up. It then
			' filters on the two key columns, PostalCode then City, and loads through the
			' parameterless Fill.
			Me.Filter.Reset()
			Me.Filter.Add("PostalCode", PostalCode)
			Me.Filter.Add("City", City)
			Me.Fill()
		End Sub

		Public Overloads Function Add(ByVal Item As IApplicationPostalCode) As Integer Implements CALNENIX.API.ApplicationInfo.IApplicationPostalCodes.Add
			MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
			' Returns Count - 1, which is the new item's index when the base Add appends it. With
			' four items before the call, it returns 4.
			Return Me.Count - 1
		End Function

		Public Overloads Function AddNew() As IApplicationPostalCode Implements CALNENIX.API.ApplicationInfo.IApplicationPostalCodes.AddNew
			Return CType(MyBase.AddNew, IApplicationPostalCode)
		End Function
		Public Overloads Function CreateNew() As IApplicationPostalCode Implements CALNENIX.API.ApplicationInfo.IApplicationPostalCodes.CreateNew
			' Unlike AddNew, this marks the created object as new by setting IsNewObjectFlag
			' before returning it.
			Dim retVal As IBusinessObject = MyBase.BaseCreateNew
			retVal.IsNewObjectFlag = True
			Return CType(retVal, IApplicationPostalCode)
		End Function

		Public Overloads Sub Remove(ByVal Item As IApplicationPostalCode) Implements CALNENIX.API.ApplicationInfo.IApplicationPostalCodes.Remove
			MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
		End Sub

#End Region

		''' <summary>
		''' Builds the single schema that maps each property name to its APP_POSTAL_CODE column.
		''' Name comes from _ListInterface, so InitializeClass must have assigned it before this
		''' runs.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim loAddedBy As StringValuePropertyInfo
			Dim loAddedOn As DateValuePropertyInfo
			Dim loChangedBy As StringValuePropertyInfo
			Dim loChangedOn As DateValuePropertyInfo
			Dim loCity As StringValuePropertyInfo
			Dim loConcurrencyId As LongValuePropertyInfo
			Dim loCountryCode As CodePropertyInfo
			Dim loMainCity As StringValuePropertyInfo
			Dim loPostalCode As StringValuePropertyInfo
			Dim loStateCode As StringValuePropertyInfo
			Dim loSchema As ISchema

			loSchema = New CALNENIX.API.Core.Schema()
			loSchema.Name = _ListInterface.FullName
			loSchema.ItemCaption = "Application Postal Code"
			loSchema.TableName = "APP_POSTAL_CODE"
			loSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			loPostalCode = New CALNENIX.API.Core.StringValuePropertyInfo
			With loPostalCode
				.Name = "PostalCode"
				.ColumnName = "POSTAL_CODE"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Postal Code"
				.Description = "This value property displays the postal code."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				' PostalCode is key position 1 and cannot change on update. City is key position 2
				' but stays writable on update.
				.KeyPosition = 1
				.MaxLength = 15
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "POSTAL_CODE"

			End With
			loSchema.Add(loPostalCode)

			loCity = New CALNENIX.API.Core.StringValuePropertyInfo
			With loCity
				.Name = "City"
				.ColumnName = "CITY"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "City"
				.Description = "This value property displays the city."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 2
				.MaxLength = 40
				' City, MainCity and the user fields take casing rules. State and user IDs go to
				' upper case, and city names get each word's first letter capitalised.
				.Capitalization = CapitalizationRuleEnum.FirstCharacterOfEachWord
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "ADDRESS_CITY"

			End With
			loSchema.Add(loCity)

			loStateCode = New CALNENIX.API.Core.StringValuePropertyInfo
			With loStateCode
				.Name = "StateCode"
				.ColumnName = "STATE_CODE"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "State"
				.Description = "This value property displays the state code."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 6
				.Capitalization = CapitalizationRuleEnum.ToUpperCase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "STATE_CODE"
				' Only StateCode is flagged for advanced search in this schema.
				.IsAvailableforAdvancedSearch = True
			End With
			loSchema.Add(loStateCode)

			loMainCity = New CALNENIX.API.Core.StringValuePropertyInfo
			With loMainCity
				.Name = "MainCity"
				.ColumnName = "MAIN_CITY"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				' MainCity uses the same caption and type reference as City but is not required
				' and is not part of the key.
				.Caption = "City"
				.Description = "This value property displays the main city."
				.IsValueType = True
				.MaxLength = 40
				.Capitalization = CapitalizationRuleEnum.FirstCharacterOfEachWord
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "ADDRESS_CITY"

			End With
			loSchema.Add(loMainCity)

			loAddedBy = New CALNENIX.API.Core.StringValuePropertyInfo
			With loAddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.ToUpperCase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"

			End With
			loSchema.Add(loAddedBy)

			loAddedOn = New CALNENIX.API.Core.DateValuePropertyInfo
			With loAddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"

			End With
			loSchema.Add(loAddedOn)

			loChangedBy = New CALNENIX.API.Core.StringValuePropertyInfo
			With loChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.ToUpperCase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"

			End With
			loSchema.Add(loChangedBy)

			loChangedOn = New CALNENIX.API.Core.DateValuePropertyInfo
			With loChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"

			End With
			loSchema.Add(loChangedOn)

			loConcurrencyId = New CALNENIX.API.Core.LongValuePropertyInfo
			With loConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				' The range 0 to 999999999999 (twelve nines) fits easily within a Long.
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "CONCURRENCY_ID"

			End With
			loSchema.Add(loConcurrencyId)

			loCountryCode = New CALNENIX.API.Core.CodePropertyInfo
			With loCountryCode
				.Name = "CountryCode"
				.ColumnName = "COUNTRY_CODE"
				' CountryCode is a code property whose type is the CountryCode class rather than
				' String. Like PostalCode, it is required and read-only on update, but it has no
				' key position.
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(CountryCode)
				.Caption = "Country"
				.Description = "This code property displays the Country code."
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			loSchema.Add(loCountryCode)
			' Registers the finished schema only after all ten properties have been added.
			Schemas.Add(loSchema)

		End Sub
#Region " Property Descriptor "
		''' <summary>
		''' Delegates to the item type's own PropertyDescriptors so the collection and its items
		''' share one property order.
		''' </summary>
		Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim infoType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationPostalCode))
			' Looks for a public shared method on the item type, using FlattenHierarchy so a
			' shared method on a base class also counts.
			Dim methodInfo As System.Reflection.MethodInfo = infoType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			If methodInfo Is Nothing Then
				' Falls back to the standard TypeDescriptor property list when the item type has
				' no such method.
				Return TypeDescriptor.GetProperties(infoType)
			End If
			' Invokes it with no target and no arguments, as a shared, parameterless call.
			Return CType(methodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End Function
#End Region

	End Class
End Namespace
