' Holds a list of customer comment objects and describes how each one maps to the CUS_COMMENT
' table. InitializeClass sets the list name and looks up the concrete list and item types from
' their interfaces. InitializeSchema then builds the property schema from the _ListInterface value
' set there, so it relies on InitializeClass having run first; with _ListInterface still Nothing,
' reading its FullName would throw. The typed members (Item, Fill, Add, AddNew, CreateNew, Remove)
' cast to or from ICustomerComment and hand the work to the base collection. PropertyDescriptors
' hands descriptor lookup to the resolved item type.
Option Explicit On
Option Strict On

Namespace CustomerInfo
	''' <summary>
	''' A collection of Customer Comment objects
	''' </summary>
    <System.Serializable()> _
    <System.ComponentModel.Description("A collection of Customer Comment objects")> _
   <System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True)> _
    Public Class CustomerComments
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.CustomerInfo.ICustomerComments
		
		' Methods
		''' <summary>
		''' Creates a new Customer Comments object.
		''' </summary>
		Public Sub New()
			' Each constructor only forwards its arguments to the base. Setup specific to comments
			' lives in the two overridden Initialize methods below.
			MyBase.New()
		End Sub
		
        ''' <summary>
        ''' Creates a new Customer Comments object.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' The organization pair goes to the base unchanged; this class neither stores nor
            ' checks it.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates a new Customer Comments object.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            ' If this Name ends up in Me.Name and is not empty, InitializeClass keeps it and does
            ' not replace it with the default.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor, needed because the class is marked Serializable.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
		
		Protected Overrides Sub InitializeClass()
			' The default name is applied only when the current name is empty, so any name already
			' set is kept.
			If Me.Name.Length = 0 Then
				Me.Name = "CustomerComments"
			End If
			' The list and item types are not fixed here; App.GetAPITypeForInterface maps each
			' interface to the type actually used, so a different mapping changes what this
			' collection holds.
			CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
			_ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerComments)
			_ListType = Global.App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerComment)
			_ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
		End Sub
		
		''' <summary>
		''' Returns the Item object specified in the ordinal position. Item(1) returns the first object.
		''' </summary>
		<System.ComponentModel.BrowsableAttribute(true)> _
		Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerComment
			Get
				' Only indexes from 0 to Count - 1 reach the base. With three items, 0 to 2 are
				' passed through, while -1 or 3 return Nothing instead of throwing.
				If(nIndex >= 0 And nIndex < Me.Items.Count) Then
					Return CType(MyBase.Item(nIndex),CALNENIX.API.CustomerInfo.ICustomerComment)
				End If
				Return Nothing
			End Get
		End Property
		
		''' <summary>
		''' Fills the Customer Comments collection based on the specified key values.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal CustomerCommentId As Long)
			' The filter is cleared first, so criteria from an earlier fill do not combine with
			' the id. The id becomes a string for the filter (42 gives "42"), and the
			' parameterless Fill then runs with that single criterion.
			Filter.Reset
            Filter.Add("CustomerCommentId", CStr(CustomerCommentId))
			Fill
		End Sub
		
		''' <summary>
		''' Add a Customer Comment object to the collection.
		''' </summary>
		''' <param name="Item">The Customer Comment object to be added.</param>
		Public Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerComment) As Integer
			' The returned index is Count - 1 after the add. A collection holding 2 items returns
			' 2, which is the new item's position only if the base appends at the end.
			MyBase.Add(Item)
			Return Count - 1
		End Function
		
		''' <summary>
		''' Creates a new Customer Comment object and adds it to the collection.
		''' </summary>
		Public Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerComment
			' The base creates and adds the object; the cast throws InvalidCastException if the
			' resolved item type does not implement ICustomerComment.
			Return CType(MyBase.AddNew, CALNENIX.API.CustomerInfo.ICustomerComment)
		End Function
		
		''' <summary>
		''' Creates a new Customer Comment object.
		''' </summary>
		Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerComment
			Dim newObject As CALNENIX.API.Core.IBusinessObject
			' The object from BaseCreateNew is marked as new before it is returned, so callers get
			' it already flagged.
			newObject = MyBase.BaseCreateNew()
			newObject.IsNewObjectFlag = true
			Return CType(newObject, CALNENIX.API.CustomerInfo.ICustomerComment)
		End Function
		
		''' <summary>
		''' Removes the specified Customer Comment object from the collection.
		''' </summary>
		''' <param name="Item">The Customer Comment object to be removed.</param>
		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerComment)
			MyBase.Remove(Item)
		End Sub
		
		''' <summary>
		''' Builds one schema describing every comment property and its column, and registers it
		''' only at the end.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim mySchema As Core.ISchema
			Dim stringPropInfo As Core.StringValuePropertyInfo
			Dim longPropInfo, concurrencyIdPropInfo As Core.LongValuePropertyInfo
			Dim intPropInfo As Core.IntegerValuePropertyInfo
			Dim datePropInfo As Core.DateValuePropertyInfo
			Dim codePropInfo As Core.CodePropertyInfo
			Dim objectPropInfo As Core.ObjectValuePropertyInfo
			Dim listPropInfo As Core.ListPropertyInfo
			
			mySchema = New Core.Schema
			' The schema is named after the list interface's full name, which InitializeClass must
			' already have set.
			mySchema.Name = _ListInterface.FullName
			mySchema.ItemCaption = "Customer Comment"
			mySchema.TableName = "CUS_COMMENT"
			' Converting the string "False" gives False, so the primary search group is not used.
			mySchema.UsePrimarySearchGroup = CType("False",Boolean)
            mySchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

			longPropInfo = New Core.LongValuePropertyInfo
			With longPropInfo
				.Name = "CustomerCommentId"
				.ColumnName = "CUS_COMMENT_ID"
				.Type = GetType(Long)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DatabaseProperty
				.Caption = "Customer Comment Id"
				.Description = "Customer Comment Id"
				.IsValueType = True
				' CustomerCommentId is the single key (position 1), is autonumbered and required,
				' and ranges from 0 to 999999999999. Fill(id) filters on this same property name.
				CType(longPropInfo,Core.ValuePropertyInfo).IsAutoNumbered = True
				.IsRequired = True
				CType(longPropInfo,Core.ValuePropertyInfo).KeyPosition = 1
				CType(longPropInfo,Core.ValuePropertyInfo).DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.ID
				CType(longPropInfo,Core.ValuePropertyInfo).PropertySequenceNumber = 1
				longPropInfo.MinValue = 0
				longPropInfo.MaxValue = 999999999999
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Published
				.TypeRef = "NUMERIC_ID"
				.IsAvailableforAdvancedSearch = True
			End With
			mySchema.Add(longPropInfo)
			
			stringPropInfo = New Core.StringValuePropertyInfo
			With stringPropInfo
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DatabaseProperty
				.Caption = "Organization Id"
				.Description = "Organization Id"
				.IsValueType = True
				.IsRequired = True
				' Organization ids are required, at most 8 characters and uppercased; the unit id
				' below follows the same rules.
				.MaxLength = 8
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Published
				.TypeRef = "ORG"
			End With
			mySchema.Add(stringPropInfo)
			
			stringPropInfo = New Core.StringValuePropertyInfo
			With stringPropInfo
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DatabaseProperty
				.Caption = "Organization Unit Id"
				.Description = "Organization Unit Id"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Published
				.TypeRef = "ORG"
			End With
			mySchema.Add(stringPropInfo)
			
			stringPropInfo = New Core.StringValuePropertyInfo
			With stringPropInfo
				.Name = "MasterCustomerId"
				.ColumnName = "MASTER_CUSTOMER_ID"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DatabaseProperty
				.Caption = "Master Customer Id"
				.Description = "Master Customer Id"
				.IsValueType = True
				.IsRequired = True
				' The maximum length is read from the runtime parameters each time the schema is
				' built, not fixed here.
				.MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.PadLeft
				' ChrW(48) is the character '0', so the customer id is padded on the left with
				' zeros and given no prefix.
				.PaddingCharacter = Global.Microsoft.VisualBasic.ChrW(48)
				.PaddingPrefix = ""
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Published
				.TypeRef = "CUSTOMER_ID"
			End With
			mySchema.Add(stringPropInfo)
			
			intPropInfo = New Core.IntegerValuePropertyInfo
			With intPropInfo
				.Name = "SubCustomerId"
				.ColumnName = "SUB_CUSTOMER_ID"
				.Type = GetType(Integer)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DatabaseProperty
				.Caption = "Sub Customer Id"
				.Description = "Sub Customer Id"
				.IsValueType = True
				.IsRequired = True
				.MinValue = 0
				' SubCustomerId must lie between 0 and 999.
				.MaxValue = 999
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Published
				.TypeRef = "SUB_SEQUENCE"
			End With
			mySchema.Add(intPropInfo)
			
			stringPropInfo = New Core.StringValuePropertyInfo
			With stringPropInfo
				.Name = "Comments"
				.ColumnName = "COMMENTS"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DatabaseProperty
				.Caption = "Comment"
				.Description = "Comments"
				.IsValueType = True
				.IsRequired = True
				' The comment text is required and limited to 4000 characters.
				.MaxLength = 4000
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Published
				.TypeRef = "COMMENTS_EXTRA_LONG"
			End With
			mySchema.Add(stringPropInfo)
			
			datePropInfo = New Core.DateValuePropertyInfo
			With datePropInfo
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DatabaseProperty
				.Caption = "Date"
				.Description = "Added On"
				.IsValueType = True
				.IsRequired = True
				' The default is taken when the schema is built, so new comments default to the
				' date on which InitializeSchema ran, not the date each comment was created.
				datePropInfo.DefaultValue = Date.Today.Date
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Published
				.TypeRef = "datetime"
			End With
			mySchema.Add(datePropInfo)
			
			stringPropInfo = New Core.StringValuePropertyInfo
			With stringPropInfo
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DatabaseProperty
				.Caption = "Changed By"
				.Description = "Changed By"
				.IsValueType = True
				' ChangedBy and ChangedOn are the only column-mapped values left optional;
				' ChangedBy is uppercased and at most 20 characters.
				.MaxLength = 20
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Published
				.TypeRef = "USER_ID"
			End With
			mySchema.Add(stringPropInfo)
			
			datePropInfo = New Core.DateValuePropertyInfo
			With datePropInfo
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DatabaseProperty
				.Caption = "Changed On"
				.Description = "Changed On"
				.IsValueType = True
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Published
				.TypeRef = "datetime"
			End With
			mySchema.Add(datePropInfo)
			
			concurrencyIdPropInfo = New Core.LongValuePropertyInfo()
			With concurrencyIdPropInfo
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = getType(System.Int64)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DatabaseProperty
				.Caption = "Concurrency Id"
				.Description = "Concurrency Id"
				.IsValueType = true
				.IsRequired = true
				' The concurrency id is required, starts at 0 and may range from -999999999999 to
				' 999999999999.
				concurrencyIdPropInfo.DefaultValue = 0
				concurrencyIdPropInfo.MinValue = -999999999999
				concurrencyIdPropInfo.MaxValue = 999999999999
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Published
				.TypeRef = "CONCURRENCY_ID"
			End With
			mySchema.Add(concurrencyIdPropInfo)
			
			codePropInfo = New Core.CodePropertyInfo
			With codePropInfo
				.Name = "CommentTypeCode"
				.ColumnName = "COMMENT_TYPE_CODE"
				.IsValueType = True
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
				' The comment type is stored in COMMENT_TYPE_CODE as an AppCode, described by the
				' SUBSYSTEM CUS and TYPE COMMENT_TYPE parameter pairs.
				.Type = GetType(Core.AppCode)
				.Caption = "Comment Type"
				.Description = "Comment Type"
				.IsRequired = True
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Published
				.Parameters.Add(New Core.CodeParameter("SUBSYSTEM","CUS",False))
				.Parameters.Add(New Core.CodeParameter("TYPE","COMMENT_TYPE",False))
			End With
			mySchema.Add(codePropInfo)
			
			codePropInfo = New Core.CodePropertyInfo
			With codePropInfo
				.Name = "AddedByUserId"
				.ColumnName = "ADDOPER"
				.IsValueType = True
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
				' AddedByUserId is stored in ADDOPER as a SecUser code, with the ORG_ID and
				' ORG_UNIT_ID parameters; the changing user goes to MODOPER instead.
				.Type = GetType(Core.SecUser)
				.Caption = "User"
				.Description = "This code property displays the User ID (the person who comments)."
				.IsRequired = True
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Published
				.Parameters.Add(New Core.CodeParameter("ORG_ID","ORG_ID", True))
				.Parameters.Add(New Core.CodeParameter("ORG_UNIT_ID","ORG_UNIT_ID", True))
			End With
			mySchema.Add(codePropInfo)
			
			listPropInfo = New Core.ListPropertyInfo
			With listPropInfo
				.Name = "AddedByUserInfo"
				.Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
				.Caption = "User"
				.Description = "This list property displays the Added By User information."
				.IsValueType = False
				listPropInfo.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers)
				listPropInfo.Relationship.MinOccurs = 0
				listPropInfo.Relationship.MaxOccurs = 1
				' This relationship matches AddedByUserId to UserId in the user collection, with
				' zero or one match and two-way value propagation, so the code property and the
				' related user stay linked.
				listPropInfo.Relationship.Add(New Core.RelationshipPair("AddedByUserId","UserId",True, Global.CALNENIX.Enumerations.ValuePropogationFlags.TwoWay))
				listPropInfo.Relationship.RelationshipType = Global.CALNENIX.Enumerations.RelationshipTypeEnum.Composition
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Published
			End With
			mySchema.Add(listPropInfo)
			
			stringPropInfo = New Core.StringValuePropertyInfo
			With stringPropInfo
				' UserName, UserNameWithId and AddedByUserList below have no column name, unlike
				' the table-backed properties above.
				.Name = "UserName"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DatabaseProperty
				.Caption = "User"
				.Description = "User Name"
				.IsValueType = True
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Published
			End With
			mySchema.Add(stringPropInfo)
			
			stringPropInfo = New Core.StringValuePropertyInfo
			With stringPropInfo
				.Name = "UserNameWithId"
				.Type = GetType(String)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DatabaseProperty
				.Caption = "User"
				.Description = "User Name"
				.IsValueType = True
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Published
			End With
			mySchema.Add(stringPropInfo)
			
			objectPropInfo = New Core.ObjectValuePropertyInfo
			With objectPropInfo
				.Name = "AddedByUserList"
				.Type = GetType(Core.ICodeList)
				.PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DatabaseProperty
				.Caption = "AddedByList"
				.Description = "This transient property displays the Added By Users List."
				.IsValueType = True
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Published
			End With
			mySchema.Add(objectPropInfo)
			
			' The schema is added to Schemas only after all of its properties, so it is complete
			' when registered.
			Schemas.Add(mySchema)
		End Sub
		
		Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			
			' Descriptors come from the item type, not from the list, because the list's rows are
			' comment objects.
			Dim interfaceType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerComment))
			Dim staticMethod As System.Reflection.MethodInfo
			
			' FlattenHierarchy lets a public shared PropertyDescriptors inherited from a base type
			' count. The household member view shows the expected form: shared, public, no
			' parameters, returning a collection sorted in a fixed property order.
			staticMethod =interfaceType.GetMethod("PropertyDescriptors",System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			If staticMethod Is Nothing Then
				' With no such method, the standard component-model properties of the item type
				' are returned, unsorted.
				Return System.ComponentModel.TypeDescriptor.GetProperties(interfaceType)
			End If
			' The method is invoked with no target and no arguments, so it must be shared and take
			' no parameters.
			Return CType(staticMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
		End Function
		
	End Class
	
End Namespace
