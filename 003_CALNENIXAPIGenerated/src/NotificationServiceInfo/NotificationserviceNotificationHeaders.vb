' Holds a list of notification header objects and supplies the schema that the header class's
' string keys depend on. InitializeClass sets a default name and resolves the list and item types
' from their interfaces through Global.App. InitializeSchema maps each property to a column of
' NTS_NOTIFICATION_HEADER, with HeaderId as the key, two organization code properties, and two
' child lists joined on HeaderId to EmailHeaderId. The typed Item, Add, AddNew, CreateNew and
' Remove members only cast between the header interface and the base IBusinessObject.
' Fill(HeaderId) replaces the filter before loading, and the shared PropertyDescriptors reaches
' the item type's own method by reflection.
Imports System
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace NotificationServiceInfo

  '''<summary>A collection of NotificationserviceNotificationHeader objects</summary>
  <Serializable(), _
  ComponentModel.Description("A collection of Notificationservice Notification Header objects"), _
  ComponentModel.ListBindable(True), ComponentModel.Bindable(True)> _
  Public Class NotificationserviceNotificationHeaders
  Inherits CALNENIX.API.Core.BusinessObjectCollection
  Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeaders

#Region "Constructors"
    ''' <summary>
    ''' Parameterless constructor; the name is set later by InitializeClass.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

	''' <summary>
	''' Passes organization and organization unit identifiers straight to the base collection.
	''' </summary>
	Public Sub New(OrgId As String, OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	''' <summary>
	''' Builds the collection as a named child of ParentObject. A non-empty Name here survives
	''' InitializeClass.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

#End Region

#Region "System Code"

    ''' <summary>
    ''' Deserialization constructor that forwards info and context to the base.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
      ' Assigns the default name only when Name is empty, so a name given to a constructor is
      ' kept. Name must not be Nothing, or the Length call throws.
      If Name.Length = 0 Then Name = "NotificationserviceNotificationHeaders"
			CALNENIXNamespace = NamespaceEnum.NotificationServiceInfo
			_ListInterface = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeaders)
      ' The concrete list type comes from Global.App's mapping of the interface, so _ListInterface
      ' must be assigned on the line before.
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader)
      ' The item type is resolved the same way; the same lookup supplies the type used by the
      ' header's PropertyDescriptors.
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader
      Get
        ' Both bounds are checked. With Count = 3, indexes 0 to 2 return items, while -1 or 3 fall
        ' through and return Nothing rather than throwing.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(Me.Items(nIndex), CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader)
        End If
        Return Nothing
      End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal HeaderId As Long)
      ' Reset clears earlier criteria, so the load is filtered by HeaderId alone. For example,
      ' HeaderId 42 becomes the filter value "42".
      Filter.Reset()
      Filter.Add("HeaderId", CStr(HeaderId))
      ' The parameterless base Fill applies the filter just built.
      Fill()
    End Sub

#End Region 'System Code

#Region "Operational Code"

    Public Overloads Function Add(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader) As Integer
      MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
      ' Assumes the base Add appends at the end. If Count is 5 after the add, the new item's index
      ' is 4.
      Return Me.Count - 1
    End Function

    Public Shadows Function AddNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader
      ' Shadows the base AddNew only to return the header interface instead of the base type.
      Return CType(MyBase.AddNew, CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader)
    End Function

    Public Function CreateNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader
      Dim obj As IBusinessObject = MyBase.BaseCreateNew()
      ' Marks the object from BaseCreateNew as new before handing it back typed as a header.
      obj.IsNewObjectFlag = True
      Return CType(obj, CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader)
    End Function

    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader)
      ' Casts to IBusinessObject so the base Remove receives its own type.
      MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
    End Sub

#End Region 'Operational Code

#Region "Schema Information"

    Protected Overrides Sub InitializeSchema()
      Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
      ' The schema is named after the list interface's full name, so it depends on InitializeClass
      ' having set _ListInterface.
      Schema.Name = Me._ListInterface.FullName
      Schema.ItemCaption = "Notificationservice Notification Header"
      Schema.TableName = "NTS_NOTIFICATION_HEADER"
      Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


      ' HeaderId is key position 1, is auto-numbered with the number generated upfront, and is
      ' limited to the range -999999999999 to 999999999999.
      Dim HeaderId As CALNENIX.API.Core.LongValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo With { _
	      .Name = "HeaderId", _
	      .ColumnName = "HEADER_ID", _
	      .Type = GetType(Long), _
	      .PropertyType = PropertyTypeEnum.ValueProperty, _
	      .Caption = "Header Id", _
	      .Description = "This value property displays the header ID.", _
	      .IsValueType = True, _
	      .IsAutoNumbered = True, _
	      .IsNumberGeneratedUpfront = True, _
	      .IsRequired = True, _
	      .KeyPosition = 1, _
        .MinValue = -999999999999, _
        .MaxValue = 999999999999, _
				.AccessModifier = AccessModifiers.Published, _
				.TypeRef = "NUMERIC_ID" _
				}
			Schema.Add(HeaderId)


      ' HeaderName is required, capped at 255 characters and offered to advanced search.
      Dim HeaderName As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo With { _
	      .Name = "HeaderName", _
	      .ColumnName = "HEADER_NAME", _
	      .Type = GetType(String), _
	      .PropertyType = PropertyTypeEnum.ValueProperty, _
	      .Caption = "Header Name", _
	      .Description = "This value property displays the header name.", _
	      .IsValueType = True, _
	      .IsRequired = True, _
        .MaxLength = 255, _
				.AccessModifier = AccessModifiers.Published, _
				.TypeRef = "varchar", _
				 .IsAvailableforAdvancedSearch = True _
				}
			Schema.Add(HeaderName)


      ' HeaderDescription is required, capped at 8000 characters and searchable in advanced
      ' search.
      Dim HeaderDescription As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo With { _
	      .Name = "HeaderDescription", _
	      .ColumnName = "HEADER_DESCRIPTION", _
	      .Type = GetType(String), _
	      .PropertyType = PropertyTypeEnum.ValueProperty, _
	      .Caption = "Header Description", _
	      .Description = "This value property displays a description of the header.", _
	      .IsValueType = True, _
	      .IsRequired = True, _
        .MaxLength = 8000, _
				.AccessModifier = AccessModifiers.Published, _
				.TypeRef = "varchar", _
				 .IsAvailableforAdvancedSearch = True _
				}
			Schema.Add(HeaderDescription)


      ' HeaderText has the same 8000-character cap as HeaderDescription but is not flagged for
      ' advanced search.
      Dim HeaderText As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo With { _
	      .Name = "HeaderText", _
	      .ColumnName = "HEADER_TEXT", _
	      .Type = GetType(String), _
	      .PropertyType = PropertyTypeEnum.ValueProperty, _
	      .Caption = "Header Text", _
	      .Description = "This value property displays the header's text.", _
	      .IsValueType = True, _
	      .IsRequired = True, _
        .MaxLength = 8000, _
				.AccessModifier = AccessModifiers.Published, _
				.TypeRef = "varchar" _
				}
			Schema.Add(HeaderText)


      ' ActiveFlag defaults to True and is the only value property here of type YES_NO.
      Dim ActiveFlag As CALNENIX.API.Core.BooleanValuePropertyInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo With { _
	      .Name = "ActiveFlag", _
	      .ColumnName = "ACTIVE_FLAG", _
	      .Type = GetType(Boolean), _
	      .PropertyType = PropertyTypeEnum.ValueProperty, _
	      .Caption = "Active", _
	      .Description = "This value property allows for the setting of the Active flag.", _
	      .IsValueType = True, _
	      .DefaultValue = True, _
				.AccessModifier = AccessModifiers.Published, _
				.TypeRef = "YES_NO" _
				}
			Schema.Add(ActiveFlag)


      ' AddedBy maps to ADDOPER, is forced to uppercase and is capped at 20 characters.
      Dim AddedBy As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo With { _
	      .Name = "AddedBy", _
	      .ColumnName = "ADDOPER", _
	      .Type = GetType(String), _
	      .PropertyType = PropertyTypeEnum.ValueProperty, _
	      .Caption = "Added By", _
	      .Description = "This value property displays the name of the person who created the record.", _
	      .IsValueType = True, _
	      .IsRequired = True, _
        .MaxLength = 20, _
			  .Capitalization = CapitalizationRuleEnum.UpperCase, _
			  .AccessModifier = AccessModifiers.Published, _
				.TypeRef = "USER_ID" _
				}
			Schema.Add(AddedBy)


      ' DateTime.Today.Date is evaluated once, when this method runs, so the default is the build
      ' day of the schema rather than the save day.
      Dim AddedOn As CALNENIX.API.Core.DateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo With { _
	      .Name = "AddedOn", _
	      .ColumnName = "ADDDATE", _
	      .Type = GetType(Date), _
	      .PropertyType = PropertyTypeEnum.ValueProperty, _
	      .Caption = "Added On", _
	      .Description = "This value property displays the date the record was created.", _
	      .IsValueType = True, _
	      .IsRequired = True, _
				.DefaultValue = DateTime.Today.Date, _
				.AccessModifier = AccessModifiers.Published, _
				.TypeRef = "datetime" _
				}
			Schema.Add(AddedOn)


      ' ChangedBy is the same as AddedBy except that it is not required.
      Dim ChangedBy As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo With { _
	      .Name = "ChangedBy", _
	      .ColumnName = "MODOPER", _
	      .Type = GetType(String), _
	      .PropertyType = PropertyTypeEnum.ValueProperty, _
	      .Caption = "Changed By", _
	      .Description = "This value property displays the name of the person who last modified the record.", _
	      .IsValueType = True, _
        .MaxLength = 20, _
			  .Capitalization = CapitalizationRuleEnum.UpperCase, _
			  .AccessModifier = AccessModifiers.Published, _
				.TypeRef = "USER_ID" _
				}
			Schema.Add(ChangedBy)


      ' ChangedOn has no IsRequired and no default, unlike AddedOn.
      Dim ChangedOn As CALNENIX.API.Core.DateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo With { _
	      .Name = "ChangedOn", _
	      .ColumnName = "MODDATE", _
	      .Type = GetType(Date), _
	      .PropertyType = PropertyTypeEnum.ValueProperty, _
	      .Caption = "Changed On", _
	      .Description = "This value property displays the date the record was last modified.", _
	      .IsValueType = True, _
				.AccessModifier = AccessModifiers.Published, _
				.TypeRef = "datetime" _
				}
			Schema.Add(ChangedOn)


      ' ConcurrencyId is required, starts at 0 and shares HeaderId's range.
      Dim ConcurrencyId As CALNENIX.API.Core.LongValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo With { _
	      .Name = "ConcurrencyId", _
	      .ColumnName = "CONCURRENCY_ID", _
	      .Type = GetType(Long), _
	      .PropertyType = PropertyTypeEnum.ValueProperty, _
	      .Caption = "Concurrency Id", _
	      .Description = "This value property displays the concurrency ID.", _
	      .IsValueType = True, _
	      .IsRequired = True, _
				.DefaultValue = 0, _
        .MinValue = -999999999999, _
        .MaxValue = 999999999999, _
				.AccessModifier = AccessModifiers.Published, _
				.TypeRef = "CONCURRENCY_ID" _
				}
			Schema.Add(ConcurrencyId)


      ' OrganizationId's values come from the AuthorizedOrganizations code type.
      Dim OrganizationId As CALNENIX.API.Core.CodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo With { _
	      .Name = "OrganizationId", _
	      .ColumnName = "ORG_ID", _
	      .IsValueType = True, _
	      .PropertyType = PropertyTypeEnum.CodeProperty, _
	      .Type = GetType(CALNENIX.API.Core.AuthorizedOrganizations), _
	      .Caption = "Organization Id", _
	      .Description = "This code property displays the organization ID.", _
	      .IsRequired = True, _
				.AccessModifier = AccessModifiers.Published _
				}
			Schema.Add(OrganizationId)


      Dim OrganizationUnitId As CALNENIX.API.Core.CodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo With { _
	      .Name = "OrganizationUnitId", _
	      .ColumnName = "ORG_UNIT_ID", _
	      .IsValueType = True, _
	      .PropertyType = PropertyTypeEnum.CodeProperty, _
	      .Type = GetType(CALNENIX.API.Core.AuthorizedOrganizationUnits), _
	      .Caption = "Organization Unit Id", _
	      .Description = "This value property displays the organization unit ID.", _
	      .IsRequired = True, _
				.AccessModifier = AccessModifiers.Published _
        }
      ' Adds an ORG_ID CodeParameter, so the organization unit code is parameterized by the ORG_ID
      ' column.
      OrganizationUnitId.Parameters.Add(New CALNENIX.API.Core.CodeParameter("ORG_ID", "ORG_ID", True))
			Schema.Add(OrganizationUnitId)



			' Notifications is an aggregate child list with MinOccurs and MaxOccurs both set to 0.
			' HeaderId is paired to the child's EmailHeaderId, and updates and deletes cascade.
			Dim Notifications As CALNENIX.API.Core.ListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
			With Notifications
				.Name = "Notifications"
				.Type = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotifications)
				.PropertyType = PropertyTypeEnum.ListProperty
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotifications)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("HeaderId", "EmailHeaderId", True, ValuePropogationFlags.CascadingUpdateDelete))
				.Relationship.RelationshipType = RelationshipTypeEnum.Aggregate
				.AccessModifier = AccessModifiers.Published
			End With
      Schema.Add(Notifications)

			' AlternateTemplates uses the same HeaderId to EmailHeaderId pair and the same
			' cascading flags as Notifications.
			Dim AlternateTemplates As CALNENIX.API.Core.ListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
			With AlternateTemplates
				.Name = "AlternateTemplates"
				.Type = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplates)
				.PropertyType = PropertyTypeEnum.ListProperty
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationAlternateTemplates)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("HeaderId", "EmailHeaderId", True, ValuePropogationFlags.CascadingUpdateDelete))
				.Relationship.RelationshipType = RelationshipTypeEnum.Aggregate
				.AccessModifier = AccessModifiers.Published
			End With
      Schema.Add(AlternateTemplates)

      ' The schema is registered only after every property has been added.
      Schemas.Add(Schema)

    End Sub

    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
      Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationHeader))
      ' Looks for a public shared PropertyDescriptors on the resolved item type. FlattenHierarchy
      ' lets the search also find one declared on a base class.
      Dim method As Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
      ' If no such method exists, this falls back to TypeDescriptor's unordered, unfiltered
      ' property list.
      If method Is Nothing Then Return ComponentModel.TypeDescriptor.GetProperties(t)
      ' Invokes with Nothing as the target because the method is shared.
      Return CType(method.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
    End Function

#End Region 'Schema information

  End Class 'NotificationserviceNotificationHeaders

End Namespace
