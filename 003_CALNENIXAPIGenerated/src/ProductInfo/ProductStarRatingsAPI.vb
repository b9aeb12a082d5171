' Defines a typed collection of product star rating records on top of BusinessObjectCollection,
' and the imports above are only included when CONFIG is not "Library". InitializeClass names the
' collection and turns the list and item interfaces into concrete types through
' App.GetAPITypeForInterface. InitializeSchema then reads _ListInterface to name one schema that
' maps each property to a PRODUCT_STAR_RATING column with its validation limits. Fill(Int64)
' narrows the shared Filter to a single id and hands loading to the base Fill. The Add, AddNew,
' CreateNew, Remove and Item members convert between IProductStarRating and the base storage.
#If Not CONFIG = "Library" Then
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ProductInfo
Imports System.Reflection
#End If

Namespace ProductInfo
''' <summary>
''' A collection of Product Star Rating objects
''' </summary>
''' <remarks>This class is a thin wrapper of the base API class.  Add any 
''' additional collection methods here.</remarks>
<Serializable> _
<Description("A collection of Product Star Rating objects")> _
<ListBindable(true)> _
<Bindable(true)> _
Public Class ProductStarRatings
  Inherits BusinessObjectCollection
	Implements IProductStarRatings

#Region "Initialize Object"
	''' <summary>
	''' Parameterless constructor; all setup is left to the base class.
	''' </summary>
	Sub New()
		MyBase.New()
	End Sub
	''' <summary>
	''' Constructor scoped to an organization and organization unit, both passed unchanged to the
	''' base.
	''' </summary>
	Sub New(ByVal OrgId as String, ByVal OrgUnitId as String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub
	''' <summary>
	''' Constructor for a named collection owned by a parent object; InitializeClass only replaces
	''' the name when it is empty.
	''' </summary>
	Sub New(ByVal Name as String, ByVal ParentObject as IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub
	''' <summary>
	''' Deserialization constructor; the stored state is handed to the base class to restore.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
				ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub
	''' <summary>
	''' Sets the identity and type mapping for the collection. Each interface field is assigned
	''' before it is passed to App.GetAPITypeForInterface, so the two lines in each pair must keep
	''' their order.
	''' </summary>
	Protected Overrides Sub InitializeClass()
		' A name supplied by a caller is kept, and the class default is used only when none was
		' given.
		If Me.Name.Length = 0 Then
			Me.Name = "ProductStarRatings"
		End If
		CALNENIXNamespace = Enumerations.NamespaceEnum.ProductInfo
		_ListInterface = GetType(IProductStarRatings)
		' The concrete list type is resolved at run time from the interface instead of being fixed
		' to this class.
		_ListType = App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(IProductStarRating)
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)
	End Sub
#End Region

#Region "Data Methods"

	''' <summary>
	''' Loads the rows for one primary key value. The id is converted to text for the filter, so 42
	''' becomes "42", and the parameterless Fill then loads using the current Filter.
	''' </summary>
	Public Overridable Overloads Sub Fill(ByVal ProductStarRatingId as Int64)
		' Clears earlier conditions so they do not combine with the id condition below.
		Filter.Reset()
		Filter.Add("ProductStarRatingId", CStr(ProductStarRatingId))
		Me.Fill()
	End Sub
#End Region

#Region "Collection Methods"


		''' <summary>
		''' Returns the new item's position as Count - 1 after adding, so adding to a collection of
		''' 3 items returns 3. This is correct only if the base Add appends at the end.
		''' </summary>
		Public Function Add(ByVal Item As IProductStarRating) As Integer
		MyBase.Add(Item)
		Return Me.Count - 1
	End Function

		''' <summary>
		''' Hides the base AddNew so callers receive the item interface; the base result is
		''' converted on return.
		''' </summary>
		Public Shadows Function AddNew() As IProductStarRating
		Return MyBase.AddNew()
	End Function

		''' <summary>
		''' Creates an item through BaseCreateNew instead of AddNew and marks it explicitly as a new
		''' object before returning it as the item interface.
		''' </summary>
		Public Function CreateNew() As IProductStarRating
		Dim NewItem As IBusinessObject = MyBase.BaseCreateNew()
		NewItem.IsNewObjectFlag = True
		Return NewItem
	End Function

		''' <summary>
		''' Typed wrapper that hides the base Remove and passes the item through to it.
		''' </summary>
		Public Shadows Sub Remove(ByVal Item As IProductStarRating)
		MyBase.Remove(Item)
	End Sub

	''' <summary>
	''' Index lookup that returns Nothing for an out-of-range index instead of throwing. With 3
	''' items, indexes 0 to 2 return items, and -1 or 3 return Nothing.
	''' </summary>
	Public ReadOnly Property Item(ByVal nIndex As Integer) As IProductStarRating
		Get
			If nIndex >= 0 And nIndex < Items.Count Then
				Return MyBase.Item(nIndex)
			Else
				Return Nothing
			End If
		End Get
	End Property

#End Region

#Region "Schema"
	''' <summary>
	''' Builds the single schema for this list. Its name comes from _ListInterface, so
	''' InitializeClass must already have run. Properties are added in declaration order, and the
	''' finished schema is registered with Schemas at the end.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		Dim schema As ISchema = New Schema()
		schema.Name = Me._ListInterface.FullName
		schema.ItemCaption = "Product Star Rating"
		schema.TableName = "PRODUCT_STAR_RATING"
		schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
		' The primary key is at key position 1. It is auto-numbered, required, read-only on update
		' and limited to 0 through 999999999999.
		Dim pProductStarRatingId as New LongValuePropertyInfo()
		With pProductStarRatingId
		.Name = "ProductStarRatingId"
		.ColumnName = "PRODUCT_STAR_RATING_ID"
		.Type = GetType(Int64)
		.PropertyType = Enumerations.PropertyTypeEnum.Data
		.Caption = "Product Star Rating Id"
		.Description = "Product Star Rating Id"
		.IsValueType = true
		.IsAutoNumbered = True
		.IsRequired = True
		.IsReadOnly.OnUpdate = True
		.KeyPosition = 1
		.MinValue = 0
		.MaxValue = 999999999999
		.AccessModifier = Enumerations.AccessModifiers.Internal
		.TypeRef = "NUMERIC_ID"
		end with
		schema.Add(pProductStarRatingId)
		' The product link is required and read-only on update, so a saved rating cannot be moved
		' to another product.
		Dim pProductId as New LongValuePropertyInfo()
		With pProductId
		.Name = "ProductId"
		.ColumnName = "PRODUCT_ID"
		.Type = GetType(Int64)
		.PropertyType = Enumerations.PropertyTypeEnum.Data
		.Caption = "Product Id"
		.Description = "Product Id"
		.IsValueType = true
		.IsRequired = True
		.IsReadOnly.OnUpdate = True
		.MinValue = 0
		.MaxValue = 999999999999
		.AccessModifier = Enumerations.AccessModifiers.Internal
		.TypeRef = "NUMERIC_ID"
		end with
		schema.Add(pProductId)
		' The reviewer's customer id has a maximum length read from CustomerIDLength at run time.
		' It is uppercased and set up for left padding with '0' and no prefix.
		Dim pReviewerMasterCustomerId as New StringValuePropertyInfo()
		With pReviewerMasterCustomerId
		.Name = "ReviewerMasterCustomerId"
		.ColumnName = "REVIEWER_MASTER_CUSTOMER_ID"
		.Type = GetType(String)
		.PropertyType = Enumerations.PropertyTypeEnum.Data
		.Caption = "Reviewer Master Customer Id"
		.Description = "Reviewer Master Customer Id"
		.IsValueType = true
		.IsRequired = True
		.MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
		.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
		.PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
		.PaddingCharacter = "0"c
		.PaddingPrefix = ""
		.AccessModifier = Enumerations.AccessModifiers.Internal
		.TypeRef = "CUSTOMER_ID"
		end with
		schema.Add(pReviewerMasterCustomerId)
		' The sub customer id is required and limited to -999 through 999.
		Dim pReviewerSubCustomerId as New IntegerValuePropertyInfo()
		With pReviewerSubCustomerId
		.Name = "ReviewerSubCustomerId"
		.ColumnName = "REVIEWER_SUB_CUSTOMER_ID"
		.Type = GetType(Int32)
		.PropertyType = Enumerations.PropertyTypeEnum.Data
		.Caption = "Reviewer Sub Customer Id"
		.Description = "Reviewer Sub Customer Id"
		.IsValueType = true
		.IsRequired = True
		.MinValue = -999
		.MaxValue = 999
		.AccessModifier = Enumerations.AccessModifiers.Internal
		.TypeRef = "SUB_SEQUENCE"
		end with
		schema.Add(pReviewerSubCustomerId)
		' The rating is a decimal from 1 through 5. It is required and cannot be changed by an
		' update once saved.
		Dim pStarRating as New DecimalValuePropertyInfo()
		With pStarRating
		.Name = "StarRating"
		.ColumnName = "STAR_RATING"
		.Type = GetType(Decimal)
		.PropertyType = Enumerations.PropertyTypeEnum.Data
		.Caption = "Star Rating"
		.Description = "Star Rating"
		.IsValueType = true
		.IsRequired = True
		.IsReadOnly.OnUpdate = True
		.MinValue = 1
		.MaxValue = 5
		.AccessModifier = Enumerations.AccessModifiers.Internal
		.TypeRef = "decimal"
		end with
		schema.Add(pStarRating)
		' Comment text is required and limited to 2000 characters.
		Dim pComments as New StringValuePropertyInfo()
		With pComments
		.Name = "Comments"
		.ColumnName = "COMMENTS"
		.Type = GetType(String)
		.PropertyType = Enumerations.PropertyTypeEnum.Data
		.Caption = "Comments"
		.Description = "Comments"
		.IsValueType = true
		.IsRequired = True
		.MaxLength = 2000
		.AccessModifier = Enumerations.AccessModifiers.Internal
		.TypeRef = "varchar"
		end with
		schema.Add(pComments)
		' The default is App.ServerDateTime read once when this schema is built, not at the moment
		' each item is created.
		Dim pReviewDate as New DateValuePropertyInfo()
		With pReviewDate
		.Name = "ReviewDate"
		.ColumnName = "REVIEW_DATE"
		.Type = GetType(System.DateTime)
		.PropertyType = Enumerations.PropertyTypeEnum.Data
		.Caption = "Review Date"
		.Description = "Review Date"
		.IsValueType = true
		.IsRequired = True
		.DefaultValue = App.ServerDateTime
		.AccessModifier = Enumerations.AccessModifiers.Internal
		.TypeRef = "datetime"
		end with
		schema.Add(pReviewDate)
		' The order number is optional and up to 10 characters. Unlike the customer ids, it is
		' padded left with '0' and uses the prefix "1".
		Dim pOrderNumber as New StringValuePropertyInfo()
		With pOrderNumber
		.Name = "OrderNumber"
		.ColumnName = "ORDER_NO"
		.Type = GetType(String)
		.PropertyType = Enumerations.PropertyTypeEnum.Data
		.Caption = "Order Number"
		.Description = "Order Number"
		.IsValueType = true
		.MaxLength = 10
		.PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
		.PaddingCharacter = "0"c
		.PaddingPrefix = "1"
		.AccessModifier = Enumerations.AccessModifiers.Internal
		.TypeRef = "ORDER_NO"
		end with
		schema.Add(pOrderNumber)
		' The order line number is stored as a decimal limited to -999 through 999 and is
		' optional.
		Dim pOrderLineNumber as New DecimalValuePropertyInfo()
		With pOrderLineNumber
		.Name = "OrderLineNumber"
		.ColumnName = "ORDER_LINE_NO"
		.Type = GetType(Decimal)
		.PropertyType = Enumerations.PropertyTypeEnum.Data
		.Caption = "Order Line Number"
		.Description = "Order Line Number"
		.IsValueType = true
		.MinValue = -999
		.MaxValue = 999
		.AccessModifier = Enumerations.AccessModifiers.Internal
		.TypeRef = "numeric"
		end with
		schema.Add(pOrderLineNumber)
		' The flag defaults to False. The flag date and the flagged-by customer columns below are
		' all optional, so a flagged row may have no date or flagger.
		Dim pInappropriateFlag as New BooleanValuePropertyInfo()
		With pInappropriateFlag
		.Name = "InappropriateFlag"
		.ColumnName = "INAPPROPRIATE_FLAG"
		.Type = GetType(Boolean)
		.PropertyType = Enumerations.PropertyTypeEnum.Data
		.Caption = "Inappropriate?"
		.Description = "Inappropriate"
		.IsValueType = true
		.DefaultValue = False
		.AccessModifier = Enumerations.AccessModifiers.Internal
		.TypeRef = "YES_NO"
		end with
		schema.Add(pInappropriateFlag)
		Dim pInappropriateFlagDate as New DateValuePropertyInfo()
		With pInappropriateFlagDate
		.Name = "InappropriateFlagDate"
		.ColumnName = "INAPPROPRIATE_FLAG_DATE"
		.Type = GetType(System.DateTime)
		.PropertyType = Enumerations.PropertyTypeEnum.Data
		.Caption = "Inappropriate Flag Date"
		.Description = "Inappropriate Flag Date"
		.IsValueType = true
		.AccessModifier = Enumerations.AccessModifiers.Internal
		.TypeRef = "datetime"
		end with
		schema.Add(pInappropriateFlagDate)
		' Uses the same length, uppercase and padding rules as the reviewer's customer id, but is
		' not required.
		Dim pFlaggedByMasterCustomerId as New StringValuePropertyInfo()
		With pFlaggedByMasterCustomerId
		.Name = "FlaggedByMasterCustomerId"
		.ColumnName = "FLAGGED_BY_MASTER_CUSTOMER_ID"
		.Type = GetType(String)
		.PropertyType = Enumerations.PropertyTypeEnum.Data
		.Caption = "Flagged By Master Customer Id"
		.Description = "Flagged By Master Customer Id"
		.IsValueType = true
		.MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
		.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
		.PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
		.PaddingCharacter = "0"c
		.PaddingPrefix = ""
		.AccessModifier = Enumerations.AccessModifiers.Internal
		.TypeRef = "CUSTOMER_ID"
		end with
		schema.Add(pFlaggedByMasterCustomerId)
		Dim pFlaggedBySubCustomerId as New IntegerValuePropertyInfo()
		With pFlaggedBySubCustomerId
		.Name = "FlaggedBySubCustomerId"
		.ColumnName = "FLAGGED_BY_SUB_CUSTOMER_ID"
		.Type = GetType(Int32)
		.PropertyType = Enumerations.PropertyTypeEnum.Data
		.Caption = "Flagged By Sub Customer Id"
		.Description = "Flagged By Sub Customer Id"
		.IsValueType = true
		.MinValue = -999
		.MaxValue = 999
		.AccessModifier = Enumerations.AccessModifiers.Internal
		.TypeRef = "SUB_SEQUENCE"
		end with
		schema.Add(pFlaggedBySubCustomerId)
		' The audit "added" pair is required. AddedBy is uppercased and limited to 20 characters.
		Dim pAddedBy as New StringValuePropertyInfo()
		With pAddedBy
		.Name = "AddedBy"
		.ColumnName = "ADDOPER"
		.Type = GetType(String)
		.PropertyType = Enumerations.PropertyTypeEnum.Data
		.Caption = "Added By"
		.Description = "Added By"
		.IsValueType = true
		.IsRequired = True
		.MaxLength = 20
		.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
		.AccessModifier = Enumerations.AccessModifiers.Internal
		.TypeRef = "USER_ID"
		end with
		schema.Add(pAddedBy)
		Dim pAddedOn as New DateValuePropertyInfo()
		With pAddedOn
		.Name = "AddedOn"
		.ColumnName = "ADDDATE"
		.Type = GetType(System.DateTime)
		.PropertyType = Enumerations.PropertyTypeEnum.Data
		.Caption = "Added On"
		.Description = "Added On"
		.IsValueType = true
		.IsRequired = True
		' Today.Date is the local date with the time set to midnight, taken once when the schema
		' is built.
		.DefaultValue =  System.DateTime.Today.Date
		.AccessModifier = Enumerations.AccessModifiers.Internal
		.TypeRef = "datetime"
		end with
		schema.Add(pAddedOn)
		' The "changed" audit pair has no required flag, so rows that were never updated may leave
		' it empty.
		Dim pChangedBy as New StringValuePropertyInfo()
		With pChangedBy
		.Name = "ChangedBy"
		.ColumnName = "MODOPER"
		.Type = GetType(String)
		.PropertyType = Enumerations.PropertyTypeEnum.Data
		.Caption = "Changed By"
		.Description = "Changed By"
		.IsValueType = true
		.MaxLength = 20
		.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
		.AccessModifier = Enumerations.AccessModifiers.Internal
		.TypeRef = "USER_ID"
		end with
		schema.Add(pChangedBy)
		Dim pChangedOn as New DateValuePropertyInfo()
		With pChangedOn
		.Name = "ChangedOn"
		.ColumnName = "MODDATE"
		.Type = GetType(System.DateTime)
		.PropertyType = Enumerations.PropertyTypeEnum.Data
		.Caption = "Changed On"
		.Description = "Changed On"
		.IsValueType = true
		.AccessModifier = Enumerations.AccessModifiers.Internal
		.TypeRef = "datetime"
		end with
		schema.Add(pChangedOn)
		' The concurrency value is required, defaults to 0, and allows negative values down to
		' -999999999999.
		Dim pConcurrencyId as New LongValuePropertyInfo()
		With pConcurrencyId
		.Name = "ConcurrencyId"
		.ColumnName = "CONCURRENCY_ID"
		.Type = GetType(Int64)
		.PropertyType = Enumerations.PropertyTypeEnum.Data
		.Caption = "Concurrency Id"
		.Description = "Concurrency Id"
		.IsValueType = true
		.IsRequired = True
		.DefaultValue = 0
		.MinValue = -999999999999
		.MaxValue = 999999999999
		.AccessModifier = Enumerations.AccessModifiers.Internal
		.TypeRef = "CONCURRENCY_ID"
		end with
		schema.Add(pConcurrencyId)
		' The two name columns have no MaxLength. The variable pSubmittedBy holds the
		' FlaggedByLastFirstName property, and its caption is "Submitted By".
		Dim pReviewerName as New StringValuePropertyInfo()
		With pReviewerName
		.Name = "ReviewerLastFirstName"
		.ColumnName = "REVIEWER_LAST_FIRST_NAME"
		.Type = GetType(String)
		.PropertyType = Enumerations.PropertyTypeEnum.Data
		.Caption = "Reviewer Name"
		.Description = "Reviewer Name"
		.IsValueType = true
		.AccessModifier = Enumerations.AccessModifiers.Internal
		.TypeRef = "varchar"
		end with
		schema.Add(pReviewerName)
		Dim pSubmittedBy as New StringValuePropertyInfo()
		With pSubmittedBy
		.Name = "FlaggedByLastFirstName"
		.ColumnName = "FLAGGED_BY_LAST_FIRST_NAME"
		.Type = GetType(String)
		.PropertyType = Enumerations.PropertyTypeEnum.Data
		.Caption = "Submitted By"
		.Description = "Submitted By"
		.IsValueType = true
		.AccessModifier = Enumerations.AccessModifiers.Internal
		.TypeRef = "varchar"
		end with
		schema.Add(pSubmittedBy)
		' The optional title is limited to 255 characters.
		Dim pRatingTitle as New StringValuePropertyInfo()
		With pRatingTitle
		.Name = "RatingTitle"
		.ColumnName = "RATING_TITLE"
		.Type = GetType(String)
		.PropertyType = Enumerations.PropertyTypeEnum.Data
		.Caption = "Rating Title"
		.Description = "RatingTitle will be used in ebiz product review and rating control"
		.IsValueType = true
		.MaxLength = 255
		.AccessModifier = Enumerations.AccessModifiers.Internal
		.TypeRef = "LONG_DESCRIPTION"
		end with
		schema.Add(pRatingTitle)
		' This is the only property declared here without a ColumnName, which matches its
		' description as transient. It defaults to False.
		Dim pHasAssociatedOrderFlag as New BooleanValuePropertyInfo()
		With pHasAssociatedOrderFlag
		.Name = "HasAssociatedOrderFlag"
		.Type = GetType(Boolean)
		.PropertyType = Enumerations.PropertyTypeEnum.Data
		.Caption = "Has Associated Order"
		.Description = "This transient property determines whether a product star rating has order associated with it."
		.IsValueType = true
		.AccessModifier = Enumerations.AccessModifiers.Internal
		.DefaultValue = False
		end with
		schema.Add(pHasAssociatedOrderFlag)
		' Only after this call does the built schema become visible to the collection.
		Schemas.Add(schema)
	End Sub


	''' <summary>
	''' Shared lookup that returns property descriptors for the concrete item type. It looks for a
	''' public static PropertyDescriptors method on that type, inherited statics included through
	''' FlattenHierarchy.
	''' </summary>
	Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim descriptors As PropertyDescriptorCollection = Nothing
		Dim APIType As Type = App.GetAPITypeForInterface(GetType(IProductStarRating))
		Dim methodInfo As MethodInfo = APIType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
		If methodInfo Is Nothing Then
			' If the item type has no such method, this falls back to the standard component model
			' properties of the concrete type.
			descriptors = TypeDescriptor.GetProperties(APIType)
		Else
			' Invokes the static method with no target and no arguments. DirectCast throws if the
			' result is not a PropertyDescriptorCollection.
			descriptors = DirectCast(methodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End If
		Return descriptors
	End Function
#End Region

End Class
End Namespace
