Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports [Global]

Namespace FundRaisingInfo

	<Serializable(), _
	Description("A collection of Fund Raising Customer Funding Interest objects"), _
	ListBindable(True), Bindable(True)> _
	Public Class FundRaisingCustomerFundingInterests
		Inherits BusinessObjectCollection
		Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterests

#Region "Constructors"

		''' <summary>
		''' Creates a new instance of the <see cref="FundRaisingCustomerFundingInterests" /> class.
		''' </summary>
		''' <remarks>You normally use this constructor when filling the collection from the database</remarks>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Creates a new instance of the <see cref="FundRaisingCustomerFundingInterests" /> class.
		''' </summary>
		''' <remarks>You normally use this constructor when filling the collection from the database</remarks> 
		''' <param name="OrgId">Organization Id</param>
		''' <param name="OrgUnitId">Organization Unit Id</param>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Creates a new instance of the <see cref="FundRaisingCustomerFundingInterests" />
		''' class used by the object system to create a new empty collection.
		''' </summary>
		''' <param name="Name">Name of the collection.</param>
		''' <param name="ParentObject">Parent object.</param>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Creates a new instance of the <see cref="FundRaisingCustomerFundingInterests"/> class with
		''' serialized data.
		''' </summary>
		''' <param name="info">Serialization info.</param>
		''' <param name="context">Streaming context.</param>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

		''' <summary>
		''' Sets the collection name, namespace and the list and item types.
		''' </summary>
		Protected Overrides Sub InitializeClass()

			'dev-lev start
			If Me.Name.Length = 0 Then
				Me.Name = "FundRaisingCustomerFundingInterests"
			End If
			'dev-lev end

			'Integration Start Specify Namespace here

			Me.CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo

			'Integration End

			Me._ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterests)
			' List and item types are looked up from their interfaces at run time, so the concrete
			' types in use may differ from the classes in these files.
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)

			Me._ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterest)
			' The item type must be set here because CreateNew and PropertyDescriptors build items
			' from the interface rather than naming this file's item class.
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

		End Sub

		''' <summary>
		''' Returns the indexed object as <see cref="IFundRaisingCustomerFundingInterest" />.
		''' </summary>
		''' <param name="nIndex">Index to be returned.</param>
		''' <value><see cref="IFundRaisingCustomerFundingInterest" /> object at position nIndex. Nothing if index is not valid.</value>
		Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterest Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterests.Item
			Get
				' Out-of-range indexes, negative ones included, return Nothing instead of
				' throwing, so callers must check for Nothing. And evaluates both comparisons,
				' which is harmless here because neither has side effects.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterest)
				End If
				Return Nothing
			End Get
		End Property

		''' <summary>
		''' Automatically generated function to fill the collection from the database.
		''' </summary>
		''' <param name="FundRaisingCustomerInterestId">Criteria for FundRaisingCustomerInterestId property.</param>
		Public Overridable Overloads Sub Fill(ByVal FundRaisingCustomerInterestId As Long)
			' Reset comes before Add so the fill is narrowed by this id alone, not by criteria
			' left from an earlier call.
			Filter.Reset()
			'dev-lev-beg
			Filter.Add("FundRaisingCustomerInterestId", CStr(FundRaisingCustomerInterestId))
			'dev-lev-end
			Fill()
		End Sub

		''' <summary>
		''' Adds a <see cref="FundRaisingCustomerFundingInterest" /> object to the list.
		''' </summary>
		''' <param name="Item">Reference to the added object.</param>
		Public Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterest) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterests.Add
			MyBase.Add(Item)
			' The returned position is Count - 1 after the add. For a list that held 3 items this
			' returns 3.
			Return Me.Count - 1
		End Function

		''' <summary>
		''' Adds a new <see cref="FundRaisingCustomerFundingInterest" /> object to the list.
		''' </summary>
		''' <returns>Reference to the added object. </returns>
		Public Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterest Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterests.AddNew
			Return DirectCast(MyBase.AddNew(), CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterest)
		End Function

		''' <summary>
		''' Creates a new <see cref="FundRaisingCustomerFundingInterest" /> object but does not add it to the list.
		''' </summary>
		''' <returns>Reference to the newly created object. </returns>
		''' <remarks>Used by the business object system to create a new object.</remarks>
		Public Overloads Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterest Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterests.CreateNew
			Dim NewObject As IBusinessObject = MyBase.BaseCreateNew()
			' CreateNew sets the new-object flag itself on what BaseCreateNew returns. The object
			' is not put into the list; AddNew does that.
			NewObject.IsNewObjectFlag = True
			Return DirectCast(NewObject, CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterest)
		End Function

		''' <summary>
		''' Removes a <see cref="FundRaisingCustomerFundingInterest" /> object from the list.
		''' </summary>
		''' <param name="Item">Item to be deleted from the list.</param>
		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterest) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterests.Remove
			MyBase.Remove(Item)
		End Sub

		''' <summary>
		''' This is an automatically created function for defining the collection
		''' schema. You can change this method, add properties and modify the definition
		''' in order to customize the business schema.
		''' </summary>
		Protected Overrides Sub InitializeSchema()

			'This code define the find Collection Schema definition.
			'You can view this as a virtual table definition
			Dim Schema As ISchema = New Schema()
			' The schema is keyed by the list interface's full name, not by this class name.
			Schema.Name = Me._ListInterface.FullName
			Schema.ItemCaption = "Fund Raising Customer Funding Interest"
			Schema.TableName = "FND_CUSTOMER_FUNDING_INTEREST"
			Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			' This is the only key column (KeyPosition 1). It is auto-numbered and limited to 0
			' through 999999999.
			Dim pi_FundRaisingCustomerInterestId As New LongValuePropertyInfo
			With pi_FundRaisingCustomerInterestId
				.Name = "FundRaisingCustomerInterestId"
				.ColumnName = "FND_CUSTOMER_INTEREST_ID"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.RegularProperty
				.Caption = "Fund Raising Customer Interest Id"
				.Description = "Fund Raising Customer Interest Id"
				.IsValueType = True
				.IsAutoNumbered = True
				.IsRequired = True
				.KeyPosition = 1
				.MinValue = 0
				.MaxValue = 999999999
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "NUMERIC_ID"
			End With
			Schema.Add(pi_FundRaisingCustomerInterestId)

			Dim pi_MasterCustomerId As New StringValuePropertyInfo
			With pi_MasterCustomerId
				.Name = "MasterCustomerId"
				.ColumnName = "MASTER_CUSTOMER_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.RegularProperty
				.Caption = "Master Customer Id"
				.Description = "Master Customer Id"
				.IsValueType = True
				.IsRequired = True
				' The length comes from a runtime parameter, so it can differ between
				' installations. Values are upper-cased and zero-filled on the left.
				.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.PaddingDirection = Enumerations.StringPaddingDirectionEnum.Prefix
				.PaddingCharacter = "0"c
				.PaddingPrefix = String.Empty
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "CUSTOMER_ID"
			End With
			Schema.Add(pi_MasterCustomerId)

			Dim pi_SubCustomerId As New IntegerValuePropertyInfo
			With pi_SubCustomerId
				.Name = "SubCustomerId"
				.ColumnName = "SUB_CUSTOMER_ID"
				.Type = GetType(Integer)
				.PropertyType = Enumerations.PropertyTypeEnum.RegularProperty
				.Caption = "Sub Customer Id"
				.Description = "Sub Customer Id"
				.IsValueType = True
				.IsRequired = True
				' The range is symmetric, so negative sub-customer numbers down to -999 pass the
				' limit check.
				.MinValue = -999
				.MaxValue = 999
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "SUB_SEQUENCE"
			End With
			Schema.Add(pi_SubCustomerId)

			Dim pi_AddedOn As New DateValuePropertyInfo
			With pi_AddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.RegularProperty
				.Caption = "Added On"
				.Description = "Added On"
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			Schema.Add(pi_AddedOn)

			Dim pi_AddedBy As New StringValuePropertyInfo
			With pi_AddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.RegularProperty
				.Caption = "Added By"
				.Description = "Added By"
				.IsValueType = True
				.IsRequired = True
				' Both user-id columns allow 20 characters and are stored in upper case.
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			Schema.Add(pi_AddedBy)

			Dim pi_ChangedOn As New DateValuePropertyInfo
			With pi_ChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.RegularProperty
				.Caption = "Changed On"
				.Description = "Changed On"
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			Schema.Add(pi_ChangedOn)

			Dim pi_ChangedBy As New StringValuePropertyInfo
			With pi_ChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.RegularProperty
				.Caption = "Changed By"
				.Description = "Changed By"
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			Schema.Add(pi_ChangedBy)

			Dim pi_ConcurrencyId As New LongValuePropertyInfo
			With pi_ConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.RegularProperty
				.Caption = "Concurrency Id"
				.Description = "Concurrency Id"
				.IsValueType = True
				.IsRequired = True
				' Twelve-digit limits exceed the Integer range, which is why this column is a
				' Long.
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "CONCURRENCY_ID"
			End With
			Schema.Add(pi_ConcurrencyId)

			Dim pi_Comments As New StringValuePropertyInfo
			With pi_Comments
				.Name = "Comments"
				.ColumnName = "COMMENTS"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.RegularProperty
				.Caption = "Comments"
				.Description = "Comments"
				.IsValueType = True
				' Comments is marked as a costly column when the framework decides which columns
				' to load.
				.DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.HighPerformanceImpact
				.MaxLength = 255
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "COMMENTS_MEDIUM"
			End With
			Schema.Add(pi_Comments)

			Dim pi_FundingInterestCode As New CodePropertyInfo
			With pi_FundingInterestCode
				.Name = "FundingInterestCode"
				.ColumnName = "FUNDING_INTEREST_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
				.Type = GetType(CALNENIX.API.Core.AppCode)
				.Caption = "Funding Interest"
				.Description = "Funding Interest Code"
				.IsRequired = True
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				' Valid values come from the code list of type FUNDING_INTEREST.
				.Parameters.Add(New CodeParameter("Type", "FUNDING_INTEREST", False))
			End With
			Schema.Add(pi_FundingInterestCode)

			' The schema is registered only after every column has been added to it.
			Schemas.Add(Schema)

		End Sub

		''' <summary>
		''' Gets the bindable properties of the item type for list binding.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim mi As System.Reflection.MethodInfo
			Dim t As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterest))
			' FlattenHierarchy lets a public static PropertyDescriptors inherited by the item type
			' also match.
			mi = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
			If mi Is Nothing Then
				' When the item type has no such method, all of its properties are returned in the
				' default order.
				Return TypeDescriptor.GetProperties(t)
			Else
				' The method is static and takes no arguments, so both Invoke arguments are
				' Nothing.
				Return DirectCast(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
			End If
		End Function

	End Class
End Namespace
