' Holds and loads the set of application broadcast communication records and describes how they
' map to the APP_BROADCAST_COMMUNICATION table. InitializeClass resolves the list and item
' interfaces to concrete API types through Global.App. InitializeSchema then builds one Schema,
' keyed by the list interface's full name, that binds each property name used by the item's Getter
' and Setter to a column and to validation limits. Fill by id resets the filter to a single key
' condition before delegating to the base Fill. The shared PropertyDescriptors finds the item
' type's own descriptor method by reflection so that binding uses its column order.
Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ApplicationInfo
<Serializable(), ComponentModel.ListBindable(True), ComponentModel.Description("A collection of Application Broadcast Communication objects"), ComponentModel.Bindable(True)> _
Public Class ApplicationBroadcastCommunications
Inherits BusinessObjectCollection
Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunications


	Public Sub New()
		MyBase.New ()
	End Sub

	''' <summary>
	''' Scopes the collection to an organization and org unit, both handed to the base unchanged.
	''' </summary>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	''' <summary>
	''' Creates the collection as a named child of ParentObject, the form used for list properties
	''' such as Details.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	Public Sub New(ByVal info As system.Runtime.Serialization.SerializationInfo, ByVal context As system.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	' Do not change ListInterface, ListType,
	' ItemInterface, or ItemType
	Protected Overrides Sub InitializeClass ()
        ' A name already set by a constructor is kept; only an empty name is replaced with the
        ' default.
        If Name.Length = 0 Then
            Name = "ApplicationBroadcastCommunications"
        End If
        CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo
		_ListInterface = GetType( CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunications )
		' Each interface is resolved to its registered concrete type, so a replacement type
		' registered for the interface is the one that gets instantiated.
		_ListType = Global.App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication)
		_ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
	End Sub

	' Access object through a zero-based index. The index can range from 0 to Count - 1.
	' Returns Nothing if index is out- of -range
	Public ReadOnly Property Item(ByVal nIndex As Int32) As CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunications.Item
		Get
			' With Count 3, indexes 0 to 2 return items, while 3 or -1 fall through and return
			' Nothing instead of throwing.
			If nIndex >= 0 And nIndex < Items.Count Then
				Return CType(MyBase.Item(nIndex), CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication)
			End If
			Return Nothing
		End Get
	End Property


	Public Overridable Overloads Sub Fill(ByVal ApplicationBroadcastCommunicationId As Int64)
		' Reset is needed so that conditions left by an earlier fill are not combined with the new
		' key.
		Filter.Reset()
		' The key is passed as text, e.g. 42 becomes "42".
		Filter.Add("ApplicationBroadcastCommunicationId", CStr(ApplicationBroadcastCommunicationId))
		Fill()
	End Sub


	Public Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication) As Int32 Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunications.Add
		MyBase.Add(Item)
		' Returns Count - 1, the last position, e.g. 2 once Count has become 3; that is the new
		' item's index only when MyBase.Add appended it.
		Return (Count - 1)
	End Function


	Public Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunications.AddNew
		Return CType(MyBase.AddNew(),CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication)
	End Function


    ''' <summary>
    ''' Unlike AddNew, this builds the object through BaseCreateNew and then marks it as new
    ''' explicitly with IsNewObjectFlag.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunications.CreateNew
        Dim obj As CALNENIX.API.Core.IBusinessObject = BaseCreateNew()
        obj.IsNewObjectFlag = True
        Return CType(obj, CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication)
    End Function


	Public Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication) Implements CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunications.Remove
		MyBase.Remove(Item)
	End Sub

	Protected Overrides Sub InitializeSchema()
        Dim Schema As CALNENIX.API.Core.ISchema = CType(New CALNENIX.API.Core.Schema, CALNENIX.API.Core.ISchema)
				' InitializeSchema reads _ListInterface, so it relies on InitializeClass having
				' set that field first.
				Schema.Name = _ListInterface.FullName
				Schema.ItemCaption = "Application Broadcast Communication"
				Schema.TableName = "APP_BROADCAST_COMMUNICATION"
				Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
	
				Dim ApplicationBroadcastCommunicationIdPropertyInfo As New LongValuePropertyInfo
				  With ApplicationBroadcastCommunicationIdPropertyInfo
				    .Name = "ApplicationBroadcastCommunicationId"
				    .ColumnName = "APP_BROADCAST_COMM_ID"
				    .Type = GetType(Int64)
				    .PropertyType = PropertyTypeEnum.ValueProperty
				    .Caption = "Application Broadcast Communication ID"
				    .Description="This value property displays the application broadcast communication ID."
				    .IsValueType = True
				    .IsRequired = True
				    ' KeyPosition 1 makes this the first, and the only, key column in this schema.
				    .KeyPosition = 1
				    ' Allows up to twelve digits either side of zero, from -999999999999 through
				    ' 999999999999.
				    .MinValue = -999999999999
				    .MaxValue = 999999999999
				    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				    .TypeRef = "NUMERIC_ID"
				  End With
				  Schema.Add(ApplicationBroadcastCommunicationIdPropertyInfo)
	
				Dim OrganizationIdPropertyInfo As New StringValuePropertyInfo
				  With OrganizationIdPropertyInfo
				    .Name = "OrganizationId"
				    .ColumnName = "ORG_ID"
				    .Type = GetType(String)
				    .PropertyType = PropertyTypeEnum.ValueProperty
				    .Caption = "Organization"
				    .Description="This value property displays the organization ID."
				    .IsValueType = True
				    .IsRequired = True
				    ' Org IDs are limited to eight characters with an uppercase capitalization
				    ' rule; the org unit below follows the same rules.
				    .MaxLength = 8
				    .Capitalization = CapitalizationRuleEnum.Uppercase
				    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				    .TypeRef = "ORG"
				  End With
				  Schema.Add(OrganizationIdPropertyInfo)
	
				Dim OrganizationUnitIdPropertyInfo As New StringValuePropertyInfo
				  With OrganizationUnitIdPropertyInfo
				    .Name = "OrganizationUnitId"
				    .ColumnName = "ORG_UNIT_ID"
				    .Type = GetType(String)
				    .PropertyType = PropertyTypeEnum.ValueProperty
				    .Caption = "Org Unit"
				    .Description="This value property displays the Org Unit ID."
				    .IsValueType = True
				    .IsRequired = True
				    .MaxLength = 8
				    .Capitalization = CapitalizationRuleEnum.Uppercase
				    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				    .TypeRef = "ORG"
				  End With
				  Schema.Add(OrganizationUnitIdPropertyInfo)
	
				Dim SourceApplicationPropertyInfo As New StringValuePropertyInfo
				  With SourceApplicationPropertyInfo
				    .Name = "SourceApplication"
				    .ColumnName = "SOURCE_APPL"
				    .Type = GetType(String)
				    .PropertyType = PropertyTypeEnum.ValueProperty
				    .Caption = "Source Application"
				    .Description="This value property displays the source application."
				    .IsValueType = True
				    .IsRequired = True
				    ' SourceApplication allows up to 12 characters and sets no capitalization
				    ' rule, unlike the org fields.
				    .MaxLength = 12
				    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				    .TypeRef = "varchar"
				  End With
				  Schema.Add(SourceApplicationPropertyInfo)
	
				Dim TotalRecordsPropertyInfo As New LongValuePropertyInfo
				  With TotalRecordsPropertyInfo
				    .Name = "TotalRecords"
				    .ColumnName = "TOTAL_RECORDS"
				    .Type = GetType(Int64)
				    .PropertyType = PropertyTypeEnum.ValueProperty
				    .Caption = "Total Records"
				    .Description="This value property displays the total records."
				    .IsValueType = True
				    .IsRequired = True
				    ' A default of 0 is set, and the range is ten digits either side of zero,
				    ' narrower than the twelve digits used for the IDs.
				    .DefaultValue = 0
				    .MinValue = -9999999999
				    .MaxValue = 9999999999
				    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				    .TypeRef = "COUNT_LARGE"
				  End With
				  Schema.Add(TotalRecordsPropertyInfo)
	
				' Metadata Property
	
				Dim AddedByPropertyInfo As New StringValuePropertyInfo
				  ' The audit fields map to the ADDOPER, ADDDATE, MODOPER and MODDATE columns; the
				  ' item class exposes them read-only.
				  With AddedByPropertyInfo
				    .Name = "AddedBy"
				    .ColumnName = "ADDOPER"
				    .Type = GetType(String)
				    .PropertyType = PropertyTypeEnum.ValueProperty
				    .Caption = "Added by"
				    .Description="This value property displays the name of the person who added the record."
				    .IsValueType = True
				    .IsRequired = True
				    .MaxLength = 20
				    .Capitalization = CapitalizationRuleEnum.Uppercase
				    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				    .TypeRef = "USER_ID"
				  End With
				  Schema.Add(AddedByPropertyInfo)
	
				Dim AddedOnPropertyInfo As New DateValuePropertyInfo
				  With AddedOnPropertyInfo
				    .Name = "AddedOn"
				    .ColumnName = "ADDDATE"
				    .Type = GetType(Date)
				    .PropertyType = PropertyTypeEnum.ValueProperty
				    .Caption = "Added on"
				    .Description="This value property displays the date the record was added."
				    .IsValueType = True
				    .IsRequired = True
				    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				    .TypeRef = "datetime"
				  End With
				  Schema.Add(AddedOnPropertyInfo)
	
				Dim ChangedByPropertyInfo As New StringValuePropertyInfo
				  ' ChangedBy and ChangedOn leave IsRequired unset, unlike AddedBy and AddedOn.
				  With ChangedByPropertyInfo
				    .Name = "ChangedBy"
				    .ColumnName = "MODOPER"
				    .Type = GetType(String)
				    .PropertyType = PropertyTypeEnum.ValueProperty
				    .Caption = "Modified by"
				    .Description="This value property displays the name of the person who last modified the record."
				    .IsValueType = True
				    .MaxLength = 20
				    .Capitalization = CapitalizationRuleEnum.Uppercase
				    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				    .TypeRef = "USER_ID"
				  End With
				  Schema.Add(ChangedByPropertyInfo)
	
				Dim ChangedOnPropertyInfo As New DateValuePropertyInfo
				  With ChangedOnPropertyInfo
				    .Name = "ChangedOn"
				    .ColumnName = "MODDATE"
				    .Type = GetType(Date)
				    .PropertyType = PropertyTypeEnum.ValueProperty
				    .Caption = "Modified on"
				    .Description="This value property displays the date the record was last modified."
				    .IsValueType = True
				    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				    .TypeRef = "datetime"
				  End With
				  Schema.Add(ChangedOnPropertyInfo)
	
				Dim ConcurrencyIdPropertyInfo As New LongValuePropertyInfo
				  With ConcurrencyIdPropertyInfo
				    .Name = "ConcurrencyId"
				    .ColumnName = "CONCURRENCY_ID"
				    .Type = GetType(Int64)
				    .PropertyType = PropertyTypeEnum.ValueProperty
				    .Caption = "Concurrency ID"
				    .Description="This value property displays the concurrency ID."
				    .IsValueType = True
				    .IsRequired = True
				    ' ConcurrencyId is required and starts at 0, with the same twelve-digit range
				    ' as the primary ID.
				    .DefaultValue = 0
				    .MinValue = -999999999999
				    .MaxValue = 999999999999
				    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				    .TypeRef = "CONCURRENCY_ID"
				  End With
				  Schema.Add(ConcurrencyIdPropertyInfo)
	
				Dim CommentPropertyInfo As New StringValuePropertyInfo
				  With CommentPropertyInfo
				    .Name = "Comment"
				    .ColumnName = "COMMENT"
				    .Type = GetType(String)
				    .PropertyType = PropertyTypeEnum.ValueProperty
				    .Caption = "Comments"
				    .Description="This value property displays any comments."
				    .IsValueType = True
				    ' Comment is the only free-text field here, with up to 2000 characters and no
				    ' required flag.
				    .MaxLength = 2000
				    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				    .TypeRef = "COMMENTS_LONG"
				  End With
				  Schema.Add(CommentPropertyInfo)

                ' The two list properties set no ColumnName; they are linked to their target
                ' collections through Relationship instead.
                Dim DetailsPropertyInfo As New ListPropertyInfo
				  With DetailsPropertyInfo
				    .Name = "Details"
				    .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetails )
				    .PropertyType = PropertyTypeEnum.ListProperty
				    .Caption = ""
				    .Description="This list property displays the details."
				    .IsValueType = False
				    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunicationDetails)
				    .Relationship.MinOccurs = 0
				    .Relationship.MaxOccurs = 0
				    ' Pairs this object's ApplicationBroadcastCommunicationId with the property of
				    ' the same name on each detail, flagged with ValuePropogationFlags.Key.
				    .Relationship.Add(New RelationshipPair("ApplicationBroadcastCommunicationId", "ApplicationBroadcastCommunicationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Key))
                    ' The relationship type is set to Owns.
                    .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Owns
				    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				  End With
				  Schema.Add(DetailsPropertyInfo)
                
                Dim MarketingMailBroadcastsPropertyInfo As New ListPropertyInfo
				  With MarketingMailBroadcastsPropertyInfo
				    .Name = "MarketingMailBroadcasts"
				    .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingMailBroadcasts)
				    .PropertyType = PropertyTypeEnum.ListProperty
				    .Caption = ""
				    .Description="This list property displays the marketing mail broadcasts."
				    .IsValueType = False
				    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMailBroadcasts)
				    .Relationship.MinOccurs = 0
				    .Relationship.MaxOccurs = 0
				    ' Uses the same key pairing and Owns relationship as Details, but targets the
				    ' marketing mail broadcast collection interface.
				    .Relationship.Add(New RelationshipPair("ApplicationBroadcastCommunicationId", "ApplicationBroadcastCommunicationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Key))
                    .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Owns
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				  End With
				  Schema.Add(MarketingMailBroadcastsPropertyInfo)


				' The finished schema is registered once, after every property has been added.
				Schemas.Add(Schema)
	End Sub

	''' <summary>
	''' Returns the binding descriptors for the item type instead of the collection's own
	''' properties.
	''' </summary>
	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		Dim GeneratedChildType As Type = Global.App.GetAPITypeForInterface( GetType( CALNENIX.API.ApplicationInfo.IApplicationBroadcastCommunication ) )
		Dim CustomPropertyDescriptorsMethod As System.Reflection.MethodInfo
		' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class of
		' the resolved type be found as well.
		CustomPropertyDescriptorsMethod = GeneratedChildType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
		If CustomPropertyDescriptorsMethod Is Nothing Then
			' With no such method, the default TypeDescriptor property list is returned, which has
			' no custom ordering.
			Return System.ComponentModel.TypeDescriptor.GetProperties(GeneratedChildType)
		Else
			' Both arguments are Nothing because the method is shared and takes no parameters; for
			' ApplicationBroadcastCommunication this runs its sorted list.
			Return CType(CustomPropertyDescriptorsMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End If
	End Function

End Class

End Namespace
