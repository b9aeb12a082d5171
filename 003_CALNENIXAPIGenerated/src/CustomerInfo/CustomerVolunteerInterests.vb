Imports System.ComponentModel
Imports CALNENIX
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo
	''' <summary>
	''' Represents a collection of Customer Volunteer Interest objects
	''' </summary>
	<ListBindable(True)>
	<Bindable(True)>
	<Description("A collection of Customer Volunteer Interest objects")>
	<Serializable>
	Public Class CustomerVolunteerInterests
		Inherits BusinessObjectCollection
		Implements ICustomerVolunteerInterests

	#Region "Initialization"
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Initialize data specific to this class.
		''' </summary>
		''' <remarks>Defaults are Collectionname, Schema, Collection NameSpace.
		''' Defaulting these items means that each class derived from this will work correctly, even if it
		''' doesn't set these values.  However, the defaulting code will only work for the collection class
		''' and must be customized for other derived classes like a customer collection or a person collection.
		''' In other words, a customer collection would be based from BusinessObjectCollection, and not from base
		''' classes like CustomerCollection, SubCustomerCollection.  All these derived collection classes would inherit
		''' from GenericCustomerCollection.  The generic customer collection could have the same collectionname, schema,
		''' and collection namespace which would certainly save some work for the developer. 
		''' </remarks>
		Protected Overrides Sub InitializeClass()

			' A name supplied through the constructor is kept. Only an empty name gets the
			' default.
			If Me.Name.Length = 0 Then
				Me.Name = "CustomerVolunteerInterests"
			End If

			Me.CALNENIXNamespace = NamespaceEnum.CustomerInfo
			Me._ListInterface = GetType(ICustomerVolunteerInterests)
			' This must run after _ListInterface is assigned on the line above. InitializeSchema
			' also reads _ListInterface.FullName, so this method must run before the schema is
			' built.
			Me._ListType = Global.App.GetAPITypeForInterface( Me._ListInterface )	
			Me._ItemInterface = GetType(ICustomerVolunteerInterest)
			Me._ItemType = Global.App.GetAPITypeForInterface( Me._ItemInterface )

		End Sub
	#End Region

	#Region "Public Properties"
		''' <summary>
		''' Returns an item from the collection as a specific type.
		''' </summary>
		''' <remarks>This returns an item as the type details for collection.
		''' There is also the base class returns which contains the generic businessobject class.</remarks>
		Public Overloads ReadOnly Property Item(nIndex As Integer) As ICustomerVolunteerInterest
			Get
				' Any index outside 0 to Count - 1, including a negative one, returns Nothing
				' instead of throwing.
				If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
					Return CType(MyBase.Item(nIndex), ICustomerVolunteerInterest)
				Else 
					Return Nothing
				End If
			End Get
		End Property
	#End Region

	#Region "Public Methods"
		''' <summary>
		''' Fill the list with the instances of the object that matched the filter parameters. 
		''' </summary>
		Public Overridable Overloads Sub Fill(MasterCustomerId As String, SubCustomerId As integer, InterestCategoryCode As String, InterestCategorySubcode As String) Implements ICustomerVolunteerInterests.Fill
			' Clears any earlier conditions so only these four filters apply to the fill.
			Me.Filter.Reset()
			Me.Filter.Add("MasterCustomerId", MasterCustomerId)
			' The filter takes strings, so the integer is converted. For example, a SubCustomerId
			' of 0 becomes "0".
			Me.Filter.Add("SubCustomerId", CStr(SubCustomerId))
			Me.Filter.Add("InterestCategoryCode", InterestCategoryCode)
			Me.Filter.Add("InterestCategorySubcode", InterestCategorySubcode)
			Me.Fill()

		End Sub

		''' <summary>
		''' Add an existing object to the list.
		''' </summary>
		Public Overloads Function Add( Item As ICustomerVolunteerInterest ) As Integer Implements ICustomerVolunteerInterests.Add
			MyBase.Add( CType( Item, IBusinessObject ))
			' This returns the index of the last item, which is the added item's index when the
			' base Add appends. For example, adding to a list of 3 items returns 3.
			Return Me.Count - 1
		End Function

		''' <summary>
		''' Create a new instance of the customer volunteer interest and add it to the collection.
		''' </summary>
		''' <returns>Returns a reference to the new customer volunteer interest.</returns>
		Public Shadows Function AddNew() as ICustomerVolunteerInterest Implements ICustomerVolunteerInterests.AddNew
			' The cast makes this call BindingList's own AddNew rather than this shadowing method,
			' so it does not recurse. New items also go through the list's standard add-new path.
			Return CType(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew()
		End Function

		''' <summary>
		''' Creates a new instance of the CustomerVolunteerInterest but does not add it to the collection.
		''' </summary>
		Function CreateNew() as ICustomerVolunteerInterest Implements ICustomerVolunteerInterests.CreateNew
			' The new object is marked as new but is not in the list. Callers must Add it
			' themselves for it to be saved with the collection.
			Dim aobj as IBusinessObject
			aobj = MyBase.BaseCreateNew()
			aobj.IsNewObjectFlag = True
			Return CType(aobj, ICustomerVolunteerInterest)
		End Function

		''' <summary>
		''' Remove an existing business object from the collection.
		''' </summary>
		Public Overloads Sub Remove( Item As ICustomerVolunteerInterest ) Implements ICustomerVolunteerInterests.Remove
			MyBase.Remove( CType( Item, IBusinessObject ))
		End Sub

	#End Region

	#Region "Protected Methods"
		''' <summary>
		''' Initialize the schema for this object and all of its properties
		''' </summary>
		Protected Overrides Sub InitializeSchema()

		    Dim objSchema As ISchema = New Schema

		    objSchema.Name = Me._ListInterface.FullName
		    objSchema.ItemCaption = "Customer Volunteer Interest"
		    objSchema.TableName = "CUS_VOLUNTEER_INTEREST"

		    objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


		    ' Property Definition for "Master Customer Id".


			Dim objMASTER_CUSTOMER_ID As New StringValuePropertyInfo

			
			With objMASTER_CUSTOMER_ID
				.Name = "MasterCustomerId"
				.ColumnName = "MASTER_CUSTOMER_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Master Customer Id"
				.Description = "This value property displays the master customer ID."
				.IsValueType = True
				.IsRequired = True
				' KeyPositions 1 to 4 make the key MasterCustomerId, SubCustomerId,
				' InterestCategoryCode and InterestCategorySubcode. These are the same four fields
				' Fill filters on.
				.KeyPosition = 1
				.MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
				.Capitalization = CapitalizationRuleEnum.All_Uppercase
				' Values are uppercased and padded on the left with "0" up to the configured
				' customer ID length. With a length of 8, "123" would become "00000123".
				.PaddingDirection = StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"c
				.PaddingPrefix = ""

				.AccessModifier = AccessModifiers.Public
				.TypeRef = "CUSTOMER_ID"

			End With
			objSchema.Add(objMASTER_CUSTOMER_ID)


		    ' Property Definition for "Sub Customer Id".


			Dim objSUB_CUSTOMER_ID As New IntegerValuePropertyInfo

			
			With objSUB_CUSTOMER_ID
				.Name = "SubCustomerId"
				.ColumnName = "SUB_CUSTOMER_ID"
				.Type = GetType(Integer)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Sub Customer Id"
				.Description = "This value property displays the sub customer ID."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 2
				.DefaultValue = CType(0, Integer)
				' Sub customer ids are limited to -999 through 999, and the default is 0.
				.MinValue = CType(-999, Integer)
				.MaxValue = CType(999, Integer)

				.AccessModifier = AccessModifiers.Public
				.TypeRef = "SUB_SEQUENCE"

			End With
			objSchema.Add(objSUB_CUSTOMER_ID)


		    ' Property Definition for "Comments".

			Dim objCOMMENTS As New StringValuePropertyInfo

			
			With objCOMMENTS
				.Name = "Comments"
				.ColumnName = "COMMENTS"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Comments"
				.Description = "This value property displays any comments."
				.IsValueType = True
				.MaxLength = 255

				.AccessModifier = AccessModifiers.Public
				.TypeRef = "COMMENTS_MEDIUM"

			End With
			objSchema.Add(objCOMMENTS)

		    ' Property Definition for "Added By".

			Dim objADDED_BY As New StringValuePropertyInfo

			
			With objADDED_BY
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Added By"
				.Description = "This value property displays the name of the person that added the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.All_Uppercase

				.AccessModifier = AccessModifiers.Public
				.TypeRef = "USER_ID"

			End With
			objSchema.Add(objADDED_BY)

		    ' Property Definition for "Added On".

			Dim objADDED_ON As New DateValuePropertyInfo

			
			With objADDED_ON
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Added On"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.IsRequired = True
				' DateTime.Today is read once, when the schema is built, so the default is that
				' day's date and not the date of each insert.
				.DefaultValue = CType(DateTime.Today.Date, Date)

				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"

			End With
			objSchema.Add(objADDED_ON)

		    ' Property Definition for "Changed By".

			Dim objMODIFIED_BY As New StringValuePropertyInfo

			
			With objMODIFIED_BY
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Changed By"
				.Description = "This value property displays the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.All_Uppercase

				.AccessModifier = AccessModifiers.Public
				.TypeRef = "USER_ID"

			End With
			objSchema.Add(objMODIFIED_BY)

		    ' Property Definition for "Changed On".

			Dim objMODIFIED_ON As New DateValuePropertyInfo

			
			With objMODIFIED_ON
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Changed On"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True

				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"

			End With
			objSchema.Add(objMODIFIED_ON)

		    ' Property Definition for "Concurrency Id".


			Dim objCONCURRENCY_ID As New LongValuePropertyInfo

			
			With objCONCURRENCY_ID
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Concurrency Id"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				' This range allows up to twelve digits either side of zero: -999999999999 through
				' 999999999999.
				.MinValue = CType(-999999999999, Long)
				.MaxValue = CType(999999999999, Long)

				.AccessModifier = AccessModifiers.Public
				.TypeRef = "CONCURRENCY_ID"

			End With
			objSchema.Add(objCONCURRENCY_ID)


		    ' Property Definition for "Interest Category Code".

			Dim objINTEREST_CATEGORY_CODE As New CodePropertyInfo
		
			
			With objINTEREST_CATEGORY_CODE
				.Name = "InterestCategoryCode"
				.ColumnName = "INTEREST_CATEGORY_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeType
				.Type = GetType(AppCode)
				.Caption = "Interest Category Code"
				.Description = "This code property displays the Interest Category code."
				.KeyPosition = 3
				.IsRequired = True
				' This is a key column and is flagged read-only on update.
				.IsReadOnly.OnUpdate = True

				.AccessModifier = AccessModifiers.Public

				.Parameters.Add(New CodeParameter("Type", "INTEREST_CATEGORY", False))
				.Parameters.Add(New CodeParameter("Subsystem", "VOL", False))
			End With
			objSchema.Add(objINTEREST_CATEGORY_CODE)

		    ' Property Definition for "Interest Category Subcode".

			Dim objINTEREST_CATEGORY_SUBCODE As New CodePropertyInfo
		
			
			With objINTEREST_CATEGORY_SUBCODE
				.Name = "InterestCategorySubcode"
				.ColumnName = "INTEREST_CATEGORY_SUBCODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeType
				.Type = GetType(AppSubcode)
				.Caption = "Interest Category Subcode"
				.Description = "This code property displays the Interest Category subcode."
				.KeyPosition = 4
				.IsRequired = True
				.IsReadOnly.OnUpdate = True

				.AccessModifier = AccessModifiers.Public

				.Parameters.Add(New CodeParameter("Type", "INTEREST_CATEGORY", False))
				.Parameters.Add(New CodeParameter("Subsystem", "VOL", False))
				' Unlike the fixed parameters, this one names the INTEREST_CATEGORY_CODE column.
				' That ties the valid subcodes to the category code in the same row.
				.Parameters.Add(New CodeParameter("Code", "INTEREST_CATEGORY_CODE", True))
			End With
			objSchema.Add(objINTEREST_CATEGORY_SUBCODE)


			' The schema is registered only after every property definition has been added.
			Me.Schemas.Add(objSchema)

		End Sub
	#End Region

	#Region "Public Shared Methods"
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

			Dim objCustomerVolunteerInterestAPIType As Type = Global.App.GetAPITypeForInterface(GetType(ICustomerVolunteerInterest))
			' FlattenHierarchy lets this find a public static PropertyDescriptors that the item
			' type inherits as well as one it declares.
			Dim objCustomerVolunteerInterestAPIMethodInfo As Reflection.MethodInfo = objCustomerVolunteerInterestAPIType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)

			If objCustomerVolunteerInterestAPIMethodInfo Is Nothing Then
				' If the item type has no such method, all of its properties come from
				' TypeDescriptor, unfiltered and in default order.
				Return Global.System.ComponentModel.TypeDescriptor.GetProperties(objCustomerVolunteerInterestAPIType)
			Else
				' This is invoked as a static method with no arguments, so the method found must
				' take no parameters.
				Return CType(objCustomerVolunteerInterestAPIMethodInfo.Invoke(Nothing, Nothing), Global.System.ComponentModel.PropertyDescriptorCollection)
			End If

		End Function

	#End Region

	End Class

End Namespace
