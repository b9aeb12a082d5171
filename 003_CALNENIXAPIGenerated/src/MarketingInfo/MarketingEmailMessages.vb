' Holds a typed list of marketing email message business objects and describes how they map to the
' MKT_EMAIL_MESSAGE table. InitializeClass sets the collection name, namespace and the list and
' item interfaces, then resolves their concrete classes at runtime. InitializeSchema reads the
' list interface set there to name the schema, so it needs InitializeClass to have run first. The
' schema defines a three-part key, audit and concurrency columns, an owned mail-master child list
' and two properties with no column. The typed Fill, Add, AddNew, CreateNew and Remove members
' cast between the email message interface and the base collection's business object type.
Option Explicit On
Option Infer Off
Option Strict On

Namespace MarketingInfo

    ''' <summary> 
    ''' A collection of MarketingEmailMessage objects.
	''' </summary>
    <Global.System.Serializable(),
     Global.System.ComponentModel.Bindable(True),
     Global.System.ComponentModel.ListBindable(True),
     Global.System.ComponentModel.Description("A collection of MarketingEmailMessage objects.")>
    Partial Public Class MarketingEmailMessages
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements API.MarketingInfo.IMarketingEmailMessages

#Region " Base Class Support Code "

		''' <summary>
		''' Parameterless construction defers entirely to the base collection.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Passes the organization and org unit straight to the base constructor.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.new(OrgId,OrgUnitId)
		End Sub

        ''' <summary>
        ''' Creates the collection with a given name and parent object; InitializeClass keeps a
        ''' non-empty name instead of replacing it.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

		''' <summary>
		''' Deserialization constructor, needed because the class is marked Serializable.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Protected Overrides Sub InitializeClass()
			' An empty name is replaced with "MarketingEmailMessages"; a name that is already
			' non-empty is left unchanged.
			If Me.Name.Length = 0 Then
				Me.Name = "MarketingEmailMessages"
			End If
			Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MarketingInfo
			' _ListInterface is read later by InitializeSchema for the schema name, so it must be
			' set here first or that call fails with a null reference.
			_ListInterface = GetType(API.MarketingInfo.IMarketingEmailMessages)
			' The concrete list and item classes are looked up from their interfaces through
			' App.GetAPITypeForInterface, so the collection works with whichever class is mapped
			' to each interface.
			_ListType = Global.App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(API.MarketingInfo.IMarketingEmailMessage)
			_ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
		End Sub

#End Region

#Region " Shared Constructors "

#End Region

#Region " Public Properties "

		''' <summary>
		''' Out-of-range indexes return Nothing instead of throwing; with three items, index 3 or -1
		''' yields Nothing while 0 to 2 return the cast item.
		''' </summary>
		Default Public ReadOnly Property Item(ByVal nIndex As Integer) As API.MarketingInfo.IMarketingEmailMessage Implements API.MarketingInfo.IMarketingEmailMessages.Item
			Get
				If nIndex >= 0 And nIndex < Items.Count Then
					Return DirectCast(MyBase.Item(nIndex), API.MarketingInfo.IMarketingEmailMessage)
				Else
					Return Nothing
				End If
			End Get
		End Property

#End Region

#Region " Public Methods "

		'''<summary> 
		''' Fills the collection object with all data items which meet the current filter conditions.
		'''</summary>   
	    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal EmailMessageCode As String) Implements API.MarketingInfo.IMarketingEmailMessages.Fill
			' Reset clears earlier conditions so repeated fills don't stack filters; the three
			' values match key positions 1 to 3 in the schema, so at most one key's worth of rows
			' is selected.
			Me.Filter.Reset()
			Me.Filter.Add("OrganizationId", OrganizationId)
			Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
			Me.Filter.Add("EmailMessageCode", EmailMessageCode)
			' The parameterless base Fill then loads using the filter just built.
			Fill()
		End Sub

		Public Overloads Function Add(ByVal Item As API.MarketingInfo.IMarketingEmailMessage) As Integer Implements API.MarketingInfo.IMarketingEmailMessages.Add
			' The interface item is cast to the base business object type, so any item passed here
			' must also implement IBusinessObject or the cast throws.
			MyBase.Add(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
			' Returns Count - 1, the last index; adding to a collection of two items returns 2.
			Return Count - 1
		End Function

		Public Overloads Function AddNew() As API.MarketingInfo.IMarketingEmailMessage Implements API.MarketingInfo.IMarketingEmailMessages.AddNew
			' Lets the base create and add the item, then exposes it through the email message
			' interface.
			Return DirectCast(MyBase.AddNew(), API.MarketingInfo.IMarketingEmailMessage)
		End Function

		Public Overloads Function CreateNew() As API.MarketingInfo.IMarketingEmailMessage Implements API.MarketingInfo.IMarketingEmailMessages.CreateNew
			' Unlike AddNew, this builds the object through BaseCreateNew and sets IsNewObjectFlag
			' explicitly before returning it.
			Dim obj As API.Core.IBusinessObject = MyBase.BaseCreateNew()
			obj.IsNewObjectFlag = True
			Return DirectCast(obj, API.MarketingInfo.IMarketingEmailMessage)
		End Function

		Public Overloads Sub Remove(ByVal Item As API.MarketingInfo.IMarketingEmailMessage)
			' Cast mirrors Add so removal goes through the base collection's business object
			' overload.
			MyBase.Remove(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
		End Sub

#End Region

#Region " Schema "

		''' <summary>
		''' Builds one ISchema for this collection, adds every property description in turn and
		''' registers it in Schemas at the end.
		''' </summary>
		Protected Overrides Sub InitializeSchema()

			Dim schInfo As API.Core.ISchema = New API.Core.Schema()
			' Uses the list interface's full name, which InitializeClass assigned.
			schInfo.Name = Me._ListInterface.FullName
			schInfo.ItemCaption = "Marketing Email Message"
			schInfo.TableName = "MKT_EMAIL_MESSAGE"
			schInfo.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

			Dim piInfo As API.Core.StringValuePropertyInfo

			piInfo = New API.Core.StringValuePropertyInfo()
			With piInfo
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Organization"
				.Description = "This value property displays the organization ID."
				.IsValueType = True
				.IsRequired = True
                ' Key columns are read-only on update; KeyPosition 1, 2 and 3 form the composite
                ' key OrganizationId, OrganizationUnitId, EmailMessageCode.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                ' Eight characters at most, entered in uppercase, like the org unit below.
                .MaxLength = 8
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
				.TypeRef = "ORG"
			End With
			schInfo.Add(piInfo)

			piInfo = New API.Core.StringValuePropertyInfo()
			With piInfo
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Org Unit"
				.Description = "This value property displays the Org Unit ID."
				.IsValueType = True
				.IsRequired = True
                ' Second key part; it follows the same rules as the organization column.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2
                .MaxLength = 8
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
				.TypeRef = "ORG"
			End With
			schInfo.Add(piInfo)

			piInfo = New API.Core.StringValuePropertyInfo()
			With piInfo
				.Name = "Description"
				.ColumnName = "DESCRIPTION"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Description"
				.Description = "This value property displays the description."
				.IsValueType = True
				.IsRequired = True
				' Description is required, limited to 100 characters and offered in advanced
				' search.
				.MaxLength = 100
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
				.TypeRef = "COMMENTS_SHORT"
				.IsAvailableforAdvancedSearch = True
			End With
			schInfo.Add(piInfo)

			piInfo = New API.Core.StringValuePropertyInfo()
			With piInfo
				.Name = "EmailSubject"
				.ColumnName = "EMAIL_SUBJECT"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Subject"
				.Description = "This value property displays the subject of the email."
				.IsValueType = True
				.IsRequired = True
                ' Subject is capped at 120 characters.
                .MaxLength = 120
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
				.TypeRef = "varchar"
				.IsAvailableforAdvancedSearch = True
			End With
			schInfo.Add(piInfo)

            ' The body has no MaxLength and is typed varchar(max), so its length is not limited
            ' here.
            piInfo = New API.Core.StringValuePropertyInfo()
            With piInfo
                .Name = "EmailBody"
                .ColumnName = "EMAIL_BODY"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Email"
                .Description = "This value property displasy the body of the email."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "varchar(max)"
            End With
            schInfo.Add(piInfo)

			Dim piBoolean As API.Core.BooleanValuePropertyInfo
			piBoolean = New API.Core.BooleanValuePropertyInfo()
			With piBoolean
				.Name = "ActiveFlag"
				.ColumnName = "ACTIVE_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Active"
				.Description = "This value property allows for the setting of the Active flag."
				.IsValueType = True
				' ActiveFlag is not marked required and defaults to True for new records.
				.DefaultValue = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
				.TypeRef = "YES_NO"
				.IsAvailableforAdvancedSearch = True

			End With
			schInfo.Add(piBoolean)

			' AddedBy is required and uppercase with 20 characters at most; ChangedBy below shares
			' the limits but is not required.
			piInfo = New API.Core.StringValuePropertyInfo()
			With piInfo
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
				.TypeRef = "USER_ID"
			End With
			schInfo.Add(piInfo)

            Dim piDateValue As API.Core.DateValuePropertyInfo
            ' The added and modified dates are not marked required.
            piDateValue = New API.Core.DateValuePropertyInfo()
			With piDateValue
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
				.TypeRef = "datetime"
			End With
			schInfo.Add(piDateValue)

			piInfo = New API.Core.StringValuePropertyInfo()
			With piInfo
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
				.TypeRef = "USER_ID"
			End With
			schInfo.Add(piInfo)

			piDateValue = New API.Core.DateValuePropertyInfo()
			With piDateValue
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
				.TypeRef = "datetime"
			End With
			schInfo.Add(piDateValue)

			' Concurrency column limited to 0 through 999999999999, twelve nines, which fits
			' easily in a Long.
			Dim piLongValue As API.Core.LongValuePropertyInfo
			piLongValue = New API.Core.LongValuePropertyInfo()
			With piLongValue
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999999999999L
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
				.TypeRef = "CONCURRENCY_ID"
			End With
			schInfo.Add(piLongValue)

			' Declared after the other columns but still key part 3; key order comes from
			' KeyPosition, not from the order properties are added.
			piInfo = New API.Core.StringValuePropertyInfo()
			With piInfo
				.Name = "EmailMessageCode"
				.ColumnName = "EMAIL_MESSAGE_CODE"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Email Message ID"
				.Description = "This value property displays the email message ID."
				.IsValueType = True
				.IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 3
                .MaxLength = 24
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
				.TypeRef = "varchar"
				.IsAvailableforAdvancedSearch = True
			End With
			schInfo.Add(piInfo)

			piInfo = New API.Core.StringValuePropertyInfo()
			With piInfo
				.Name = "EmailBodyAPICompatible"
				.ColumnName = "EMAIL_BODY_API_COMPATIBLE"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Email Body API Compatible"
				.Description = "This value property displays whether the email is API compatible."
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
				.TypeRef = "varchar(max)"
			End With
			schInfo.Add(piInfo)

			' A code property rather than a plain string: its values come from the code list
			' selected by Subsystem MKT and Type EMAIL_FORMAT, with HTML as the default.
			Dim piCode As API.Core.CodePropertyInfo
			piCode = New API.Core.CodePropertyInfo()
			With piCode
				.Name = "EmailFormatCode"
				.ColumnName = "EMAIL_FORMAT_CODE"
				.IsValueType = True
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
				.Type = GetType(API.Core.AppCode)
				.Caption = "Email Format Code"
				.Description = "This code property displays the email format."
				.IsRequired = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
				.Parameters.Add(New API.Core.CodeParameter("Subsystem", "MKT", False))
				.Parameters.Add(New API.Core.CodeParameter("Type", "EMAIL_FORMAT", False))
				.DefaultValue = "HTML"
			End With
			schInfo.Add(piCode)

			' MailMasters is an owned child list of IMarketingMailMasters with MinOccurs and
			' MaxOccurs both 0 and no column of its own.
			Dim piList As API.Core.ListPropertyInfo
			piList = New API.Core.ListPropertyInfo()
			With piList
				.Name = "MailMasters"
				.Type = GetType(API.MarketingInfo.IMarketingMailMasters)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
				.Caption = ""
				.Description = "This list property displays the mail masters."
				.IsValueType = False
				With .Relationship
					.TargetCollectionInterface = GetType(API.MarketingInfo.IMarketingMailMasters)
					.MinOccurs = 0
					.MaxOccurs = 0
					' The three relationship pairs join on the same three key fields, each mapped
					' to the same-named property in the child list.
					.Add(New API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.ClearNo))
					.Add(New API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.ClearNo))
					.Add(New API.Core.RelationshipPair("EmailMessageCode", "EmailMessageCode", True, CALNENIX.Enumerations.ValuePropogationFlags.ClearNo))
					.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Owned
				End With
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			End With
			schInfo.Add(piList)

			' No ColumnName is set, so this preview string is not tied to a table column in this
			' schema.
			piInfo = New API.Core.StringValuePropertyInfo()
			With piInfo
				.Name = "MessageTextPreview"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Message Text Preview"
				.Description = "This transient property displays a preview of the message text."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			End With
			schInfo.Add(piInfo)

			' Also has no column; it carries an ICodeList object instead of a scalar value.
			Dim piObj As API.Core.ObjectValuePropertyInfo
			piObj = New API.Core.ObjectValuePropertyInfo()
			With piObj
				.Name = "EmailAPIPropertyList"
				.Type = GetType(API.Core.ICodeList)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Email API Property List"
				.Description = "This transient property displays a list of API properties available to insert in the message body."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess
			End With
			schInfo.Add(piObj)

			' The schema only takes effect once it is added to Schemas.
			Schemas.Add(schInfo)

		End Sub

#End Region

        ''' <summary>
        ''' Resolves the item class from its interface and looks for a public static
        ''' PropertyDescriptors method, including inherited ones through FlattenHierarchy.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            Dim t As Type = Global.App.GetAPITypeForInterface(GetType(API.MarketingInfo.IMarketingEmailMessage))
            Dim mi As Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
            If mi Is Nothing Then
                ' When the item class has no such method, the descriptors come from
                ' TypeDescriptor.GetProperties on that type.
                Return ComponentModel.TypeDescriptor.GetProperties(t)
            Else
                ' Otherwise that static method is invoked with no instance and no arguments, and
                ' its result is cast to PropertyDescriptorCollection.
                Return DirectCast(mi.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
            End If

        End Function

    End Class

End Namespace
