#Region " Imports "

Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

#End Region

Namespace CustomerInfo


#Region " Collection Class "

	''' <summary>
	''' <para>A collection of <see cref="ICustomerSocialScore"/> objects.</para>
	''' </summary>
	''' <remarks>
	''' <para>
	''' To create a new item in the collection, use the <c>AddNew</c> or <c>CreateNew</c> methods of the collection, 
	''' i.e. <see cref="AddNew"/>.
	''' </para>
	''' <para>
	''' If your collection supports add or update, you will need to call <see cref="BusinessObjectCollection{T}.SaveChanges()">SaveChanges</see> to permanently 
	''' save the collection or you can call the <c>Save</c> method of the item within the collection. This can be done as soon as you modify 
	''' the item in the collection or you can save the entire set of changes at once after making all your changes to the collection.
	''' </para>
	''' <para>
	''' You can delete either individual items from the collection or you can delete the entire collection. Note that if you delete the entire collection 
	''' you do not need to save the collection because it will be permanently deleted as soon as you invoke the delete method of it. When deleting items
	''' in a collection, the item remains in the collection until you call <see cref="BusinessObjectCollection{T}.SaveChanges()">SaveChanges</see>. 
	''' However, the item is marked for deletion and is automatically removed from the database when you call SaveChanges.
	''' </para>
	''' </remarks>
	<Serializable(), Bindable(True), ComponentModel.Description("A collection of Customer Social Score objects"), ListBindable(True)>
	Public Class CustomerSocialScores
		Inherits BusinessObjectCollection
		Implements CALNENIX.API.CustomerInfo.ICustomerSocialScores

#Region " Constructors "

		''' <summary>Initializes a new instance of this class.</summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>Initializes a new instance of this class for the specified organization and organization unit.</summary>
		Public Sub New(OrgId As String, OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>Initializes a new instance of this class.</summary>
		Public Sub New(Name As String, ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>Initializes a new instance of this class from serialized data.</summary>
		Public Sub New(info As SerializationInfo, context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>Initializes the Business Object Type. Do not use this method.</summary>
		''' <remarks>This method is for internal use only.</remarks>
		Protected Overrides Sub InitializeClass()
			' A name passed to a constructor is kept, and the default applies only when none was
			' given.
			If Name.Length = 0 Then Name = "CustomerSocialScores"
			CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
			_ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerSocialScores)
			' The concrete list type is resolved from the interface, so _ListInterface must be
			' assigned before this line.
			_ListType = Global.App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerSocialScore)
			' Same as above: _ItemInterface must be set before the item type is resolved.
			_ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
		End Sub

#End Region

#Region " Public Methods "

		''' <summary>
		''' Shadows hides the base Item so that callers get ICustomerSocialScore without casting.
		''' </summary>
		Public Shadows ReadOnly Property Item(nIndex As Integer) As ICustomerSocialScore
			Get
				' Any index outside 0 to Count - 1, including a negative one, returns Nothing
				' instead of throwing, so callers must check the result. And evaluates both
				' comparisons, which is harmless here because neither has side effects.
				If nIndex >= 0 And nIndex < Items.Count Then
					Return DirectCast(MyBase.Item(nIndex), ICustomerSocialScore)
				Else
					Return Nothing
				End If
			End Get
		End Property

		''' <summary>
		''' <para>Retrieves a specific business object from the database.</para>
		''' </summary>
		''' <param name="CustomerSocialScoreId">The id of the object being retrieved.</param>
		Public Overridable Overloads Sub Fill(CustomerSocialScoreId As String)
			' Clearing the filter first stops criteria from an earlier fill from narrowing this
			' lookup by id.
			Filter.Reset()
			Filter.Add("CustomerSocialScoreId", CustomerSocialScoreId)
			' With only the id in the filter, this loads at most the single matching record, or
			' nothing if the id does not exist.
			Fill()
		End Sub

		Public Overloads Function Add(Item As ICustomerSocialScore) As Integer
			MyBase.Add(DirectCast(Item, IBusinessObject))
			' The result is the last position after the add. For example, adding to a collection
			' of 3 items returns 3, which is the new item's index only if the base Add appends at
			' the end.
			Return Me.Count - 1
		End Function

		''' <summary>
		'''  Creates a new <see cref="ICustomerSocialScore">CustomerSocialScore</see> object in this collection and then returns the newly created object.
		''' </summary>
		''' <remarks>
		''' 	The new object is added automatically to the collection. The new object is returned as type of <see cref="ICustomerSocialScore">ICustomerSocialScore</see>.
		''' </remarks>
		Public Function AddNew() As ICustomerSocialScore
			' AddNew adds the object to the collection before returning it, unlike CreateNew.
			Return DirectCast(MyBase.AddNew, ICustomerSocialScore)
		End Function

		''' <summary>Creates a new <see cref="ICustomerSocialScore">CustomerSocialScore</see> object but does NOT automatically add it to the collection.</summary>
		''' <remarks>
		''' 	This method is very similar to the <see cref="AddNew">AddNew</see> method except that the object 
		'''	 is NOT automatically added to the collection.
		''' </remarks>
		Public Function CreateNew() As ICustomerSocialScore
			Dim obj As IBusinessObject = BaseCreateNew()
			' The object is not placed in the collection, so it is flagged as new here rather than
			' by the collection.
			obj.IsNewObjectFlag = True
			Return DirectCast(obj, ICustomerSocialScore)
		End Function

		''' <summary>Removes the specified object from the collection.</summary>
		''' <remarks>Once removed, the object is no longer part of the collection.</remarks>
		Public Overloads Sub Remove(Item As ICustomerSocialScore)
			' The item is passed to the base Remove as IBusinessObject.
			MyBase.Remove(DirectCast(Item, IBusinessObject))
		End Sub

		''' <summary>
		''' 	Creates a new Schema for the database table and adds it to the collection's schemas.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim schema As ISchema = New Schema
			' The schema name comes from _ListInterface, so InitializeClass must already have set
			' it.
			schema.Name = _ListInterface.FullName
			schema.ItemCaption = "Customer Social Score"
			schema.TableName = "CUS_Social_Score"
			schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

         Dim property_1 As New StringValuePropertyInfo
         With property_1
				.Name = "CustomerSocialScoreId"
				.ColumnName = "CUS_Social_Score_ID"
            .Type =  GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Customer Social Score Id"
            .Description = "Customer Social Score Id"
            .IsValueType = True
            ' The id is auto-numbered and read-only, so new records get it from the data store
            ' rather than from the caller.
            .IsAutoNumbered = True
            .IsRequired = True
            ' KeyPosition 1 makes this column the only key of the table.
            .KeyPosition = 1
            .MaxLength = 9
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "NUMERIC_ID"
         End With
         schema.Add(property_1)

         Dim property_2 As New StringValuePropertyInfo
         With property_2
				.Name = "MasterCustomerId"
				.ColumnName = "Master_Customer_ID"
            .Type =  GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Master Customer Id"
            .Description = "Master Customer Id"
            .IsValueType = True
            .IsRequired = True
            ' The length follows the runtime customer id setting. With left zero padding and a
            ' length of 9, "123" becomes "000000123".
            .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "CUSTOMER_ID"
         End With
         schema.Add(property_2)

         Dim property_3 As New StringValuePropertyInfo
         With property_3
				.Name = "SubCustomerId"
				.ColumnName = "Sub_Customer_ID"
            .Type =  GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Sub Customer Id"
            .Description = "Sub Customer Id"
            .IsValueType = True
            .IsRequired = True
            ' The length is 5 here, while the employer sub id is limited by value to 999.
            .MaxLength = 5
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "SUB_SEQUENCE"
         End With
         schema.Add(property_3)

         Dim property_4 As New DecimalValuePropertyInfo
         With property_4
				.Name = "SocialScore"
				.ColumnName = "Social_Score"
            .Type =  GetType(Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Social Score"
            .Description = "Social Score"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue  =  0
            ' The range allows at most five integer digits and two decimals on either side of
            ' zero.
            .MinValue = -99999.99D
            .MaxValue = 99999.99D
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "decimal"
         End With
         schema.Add(property_4)

         Dim property_5 As New StringValuePropertyInfo
         With property_5
				.Name = "Comments"
				.ColumnName = "Comments"
            .Type =  GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Comments"
            .Description = "Comments"
            .IsValueType = True
            ' Comments are optional (IsRequired is not set) and limited to 255 characters.
            .MaxLength = 255
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "COMMENTS_MEDIUM"
         End With
         schema.Add(property_5)

         Dim property_6 As New StringValuePropertyInfo
         With property_6
				.Name = "AddedBy"
				.ColumnName = "AddOper"
            .Type =  GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
         End With
         schema.Add(property_6)

         Dim property_7 As New DateValuePropertyInfo
         With property_7
				.Name = "AddedOn"
				.ColumnName = "AddDate"
            .Type =  GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            ' The default is taken once, when the schema is built, not when each record is
            ' created. A schema built before midnight keeps giving the earlier date.
            .DefaultValue  =  Date.Today.Date
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "datetime"
         End With
         schema.Add(property_7)

         Dim property_8 As New StringValuePropertyInfo
         With property_8
				.Name = "ChangedBy"
				.ColumnName = "ModOper"
            .Type =  GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
         End With
         schema.Add(property_8)

         Dim property_9 As New DateValuePropertyInfo
         With property_9
				.Name = "ChangedOn"
				.ColumnName = "ModDate"
            .Type =  GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "datetime"
         End With
         schema.Add(property_9)

         Dim property_10 As New StringValuePropertyInfo
         With property_10
				.Name = "ConcurrencyId"
				.ColumnName = "Concurrency_ID"
            .Type =  GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            ' New records start at concurrency id "0".
            .DefaultValue  =  "0"
            .MaxLength = 9
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "CONCURRENCY_ID"
         End With
         schema.Add(property_10)

         Dim property_11 As New StringValuePropertyInfo
         With property_11
				.Name = "Description"
				.ColumnName = "Social_Score_Descr"
            .Type =  GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Description"
            .Description = "Description"
            .IsValueType = True
            .MaxLength = 255
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "LONG_DESCRIPTION"
         End With
         schema.Add(property_11)

         Dim property_12 As New StringValuePropertyInfo
         With property_12
				.Name = "EmployerMasterCustomerId"
				.ColumnName = "EMPLOYER_MASTER_CUSTOMER_ID"
            .Type =  GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Employer Master Customer Id"
            .Description = "This value property displays the primary employer's master customer id"
            .IsValueType = True
            ' This uses the same length and padding rules as MasterCustomerId, so employer ids
            ' match customer ids in format.
            .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "CUSTOMER_ID"
         End With
         schema.Add(property_12)

         Dim property_13 As New IntegerValuePropertyInfo
         With property_13
				.Name = "EmployerSubCustomerId"
				.ColumnName = "EMPLOYER_SUB_CUSTOMER_ID"
            .Type =  GetType(Integer)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
            .Caption = "Employer Sub Customer Id"
            .Description = "This value property displays the primary employer's sub customer id"
            .IsValueType = True
            ' Only an upper bound is set. No MinValue is given for the employer sub customer id.
            .MaxValue = 999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "SUB_SEQUENCE"
         End With
         schema.Add(property_13)

         Dim property_14 As New CodePropertyInfo
         With property_14
				.Name = "SocialScoreTypeCode"
				.ColumnName = "Social_Score_Type_Code"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.AppCode
            .Type = GetType(AppCode)
            .Caption = "Social Score Type"
            .Description = "Social Score Type"
            ' The type code is required, but the subcode below is optional.
            .IsRequired = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
				' Type and Subsystem together pick the code table for this property. The subcode
				' property repeats them so both read from the same table.
				.Parameters.Add(New CodeParameter("Type", "Social_Score_Type", False))
				.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
         End With
         schema.Add(property_14)

         Dim property_15 As New CodePropertyInfo
         With property_15
				.Name = "SocialScoreTypeSubcode"
				.ColumnName = "Social_Score_Type_SubCode"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.AppCode
            .Type = GetType(AppSubcode)
            .Caption = "Social Score Type Subcode"
            .Description = "Social Score Type Subcode"
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
				.Parameters.Add(New CodeParameter("Type", "Social_Score_Type", False))
				.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
				' Unlike the other parameters, this one names the type code column, so the
				' available subcodes depend on the selected Social Score Type code.
				.Parameters.Add(New CodeParameter("Code", "Social_Score_Type_Code", True))
         End With
         schema.Add(property_15)

         ' The schema is registered only after every property has been added.
         Schemas.Add(schema)
		End Sub

		''' <summary>Returns the property descriptors of the item type of this collection.</summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim method As MethodInfo
			Dim itemType As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerSocialScore))
			' FlattenHierarchy also finds a public static PropertyDescriptors that is declared on
			' a base type of the item.
			method = itemType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
			' When no such method exists, the item type's reflected properties are used instead.
			If method Is Nothing Then
				Return TypeDescriptor.GetProperties(itemType)
			End If
			' The method is static and takes no arguments, so both Invoke arguments are Nothing.
			Return DirectCast(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End Function

#End Region

	End Class

#End Region

End Namespace
