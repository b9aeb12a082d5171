' Defines the typed collection of marketing mail fax comment objects and the schema that maps them
' to the MKT_MAIL_FAX_COMMENT table. InitializeClass resolves the list and item types from their
' interfaces through Global.App. InitializeSchema then builds column, key and relationship
' metadata from the list interface that InitializeClass set, so the two must run in that order.
' Fill narrows the base collection's Filter to four key values and calls the parameterless Fill.
' The typed Item, Add, AddNew, CreateNew and Remove members wrap the base collection's untyped
' ones, and PropertyDescriptors defers to the item type's own descriptor method when one exists.
Option Strict On
Option Explicit On


Imports CALNENIX.API.Core
Imports CALNENIX.API.MarketingInfo
Imports CALNENIX.Enumerations

Namespace MarketingInfo

  <System.Serializable()> _
  <System.ComponentModel.ListBindable(True)> _
  <System.ComponentModel.Bindable(True)> _
  <System.ComponentModel.Description("A collection of Marketing Mail Fax Comment objects")> _
  Public Class MarketingMailFaxComments
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.MarketingInfo.IMarketingMailFaxComments


#Region "Constructors"

    ''' <summary>
    ''' Initializes a new empty instance of <see cref="MarketingMailFaxComments"/>
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes an organization and org unit pair straight to the base.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub


    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                   ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets up the list and item types the rest of the collection depends on. InitializeSchema
    ''' reads _ListInterface, so this must run first.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

      ' Only an empty Name is replaced with the default, so a non-empty name already present is
      ' kept.
      If (Name.Length = 0) Then
        Name = "MarketingMailFaxComments"
      End If

      CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MarketingInfo

      _ListInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMailFaxComments)
      ' The concrete list and item types are whatever the application maps each interface to, not
      ' necessarily this class or a class shown here.
      _ListType = Global.App.GetAPITypeForInterface(_ListInterface)

      'Do some ListItem stuff. Set the list item type
      _ItemInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMailFaxComment)
      _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

    ''' <summary>
    ''' Returns a strongly typed list item based on the index
    ''' </summary>
    ''' <param name="nIndex">Index into list</param>
    ''' <returns>
    ''' A <see cref="CALNENIX.API.MarketingInfo.IMarketingMailFaxComment"/> object that 
    ''' represents the object at the specific location within the collection
    ''' </returns>
    Public Default ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MarketingInfo.IMarketingMailFaxComment Implements CALNENIX.API.MarketingInfo.IMarketingMailFaxComments.Item
      Get
        ' Out-of-range indexes return Nothing instead of throwing. With three items, indexes 0 to
        ' 2 return items, while -1 and 3 return Nothing.
        If (nIndex >= 0 And nIndex < Me.Items.Count) Then
          Return CType(MyBase.Item(nIndex), CALNENIX.API.MarketingInfo.IMarketingMailFaxComment)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Fills the comments collection with data based on the parameters
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, _
                ByVal KeyCode As String, ByVal FieldName As String) Implements CALNENIX.API.MarketingInfo.IMarketingMailFaxComments.Fill
      ' Reset comes before the adds so each Fill starts from a reset filter rather than extending
      ' one built by an earlier call.
      Filter.Reset()

      ' The four criteria are the schema's four key properties, KeyPosition 1 to 4, so one call
      ' names a single full key. The Add order here differs from the key order, in which KeyCode
      ' is third and FieldName fourth.
      Filter.Add("OrganizationId", OrganizationId)
      Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Filter.Add("FieldName", FieldName)
      Filter.Add("KeyCode", KeyCode)

      ' Runs the base load with the filter just set.
      Fill()

    End Sub

    ''' <summary>
    ''' Returns Count - 1 after the base Add, which is the new item's index when it lands at the
    ''' end. For example, with two items before the call, the count becomes 3 and the return is 2.
    ''' </summary>
    Public Shadows Function Add(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMailFaxComment) As Integer Implements CALNENIX.API.MarketingInfo.IMarketingMailFaxComments.Add
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function

    Public Function AddNew() As CALNENIX.API.MarketingInfo.IMarketingMailFaxComment Implements CALNENIX.API.MarketingInfo.IMarketingMailFaxComments.AddNew
      Return CType(MyBase.AddNew(), CALNENIX.API.MarketingInfo.IMarketingMailFaxComment)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this takes the object from BaseCreateNew and sets IsNewObjectFlag itself
    ''' before returning the typed item.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.MarketingInfo.IMarketingMailFaxComment Implements CALNENIX.API.MarketingInfo.IMarketingMailFaxComments.CreateNew
      Dim newItem As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew
      newItem.IsNewObjectFlag = True
      Return CType(newItem, CALNENIX.API.MarketingInfo.IMarketingMailFaxComment)
    End Function

    Public Shadows Sub Remove(ByVal Item As CALNENIX.API.MarketingInfo.IMarketingMailFaxComment) Implements CALNENIX.API.MarketingInfo.IMarketingMailFaxComments.Remove
      MyBase.Remove(Item)
    End Sub

#Region "Schema"

    ''' <summary>
    ''' Initializes the class schema
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim mySchema As CALNENIX.API.Core.ISchema

      ' Each property added below maps a Name used on the item to a ColumnName in the table.
      ' KeyPosition 1 to 4 marks the key parts: OrganizationId, OrganizationUnitId, KeyCode and
      ' FieldName.
      mySchema = New CALNENIX.API.Core.Schema

      ' Uses the _ListInterface set by InitializeClass. If that had not run, FullName would be
      ' read from Nothing and fail.
      mySchema.Name = _ListInterface.FullName
      mySchema.ItemCaption = "Marketing Mail Fax Comment"
      mySchema.TableName = "MKT_MAIL_FAX_COMMENT"
      mySchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      'Value Properties
      Dim OrganizationId As New CALNENIX.API.Core.StringValuePropertyInfo()
      With OrganizationId
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        ' Org IDs are limited to 8 characters and are marked Uppercase, like the user ID columns
        ' further down.
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "ORG"
      End With
      mySchema.Add(OrganizationId)

      Dim OrganizationUnitId As New CALNENIX.API.Core.StringValuePropertyInfo()
      With OrganizationUnitId
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "ORG"
      End With
      mySchema.Add(OrganizationUnitId)

      ' FieldValue holds up to 8000 characters. Together with ChangedBy and ChangedOn, it is one
      ' of the three value properties not marked IsRequired.
      Dim FieldValue As New CALNENIX.API.Core.StringValuePropertyInfo()
      With FieldValue
        .Name = "FieldValue"
        .ColumnName = "FIELD_VALUE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Field Value"
        .Description = "This value property displays the field value."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "varchar"
      End With
      mySchema.Add(FieldValue)

      Dim AddedBy As New CALNENIX.API.Core.StringValuePropertyInfo()
      With AddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "USER_ID"
      End With
      mySchema.Add(AddedBy)

      Dim AddedOn As New CALNENIX.API.Core.DateValuePropertyInfo()
      With AddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "datetime"
      End With
      mySchema.Add(AddedOn)

      Dim ChangedBy As New CALNENIX.API.Core.StringValuePropertyInfo()
      With ChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "USER_ID"
      End With
      mySchema.Add(ChangedBy)

      Dim ChangedOn As New CALNENIX.API.Core.DateValuePropertyInfo()
      With ChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "datetime"
      End With
      mySchema.Add(ChangedOn)

      Dim ConcurrencyId As New CALNENIX.API.Core.LongValuePropertyInfo()
      With ConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        ' ConcurrencyId defaults to 0 and is bounded to plus or minus 999999999999, which fits
        ' well within Int64.
        .DefaultValue = 0
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "CONCURRENCY_ID"
      End With
      mySchema.Add(ConcurrencyId)

      Dim KeyCode As New CALNENIX.API.Core.StringValuePropertyInfo()
      With KeyCode
        .Name = "KeyCode"
        .ColumnName = "KEY_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Key Code"
        .Description = "This value property displays the key code."
        .IsValueType = True
        .IsRequired = True
        ' KeyCode is flagged read-only on both insert and update while also being required and the
        ' third key part. The KeyCodeInfo relationship below lists it with AllowWriteOnInsert.
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 3
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Private
        .TypeRef = "varchar"
      End With
      mySchema.Add(KeyCode)

      ' FieldName is a code property rather than a string. Its code lookup is parameterized with
      ' Type FAX_COMMENT_FIELD and Subsystem MKT, both passed with False as the third
      ' CodeParameter argument.
      Dim FieldName As New CALNENIX.API.Core.CodePropertyInfo
      With FieldName
        .Name = "FieldName"
        .ColumnName = "FIELD_NAME"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.Code
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "Field Name"
        .Description = "Field Name"
        .KeyPosition = 4
        .IsRequired = True
        .AccessModifier = AccessModifiers.Private
        .Parameters.Add(New CodeParameter("Type", "FAX_COMMENT_FIELD", False))
        .Parameters.Add(New CodeParameter("Subsystem", "MKT", False))
      End With
      mySchema.Add(FieldName)

#Region "Lists"

      ' Links each comment to at most one marketing mail master (MinOccurs 0, MaxOccurs 1) by
      ' matching OrganizationId, OrganizationUnitId and KeyCode on both sides. Each pair carries
      ' AllowWriteOnInsert, and the relationship is Compositional.
      Dim KeyCodeInfo As New CALNENIX.API.Core.ListPropertyInfo
      With KeyCodeInfo
        .Name = "KeyCodeInfo"
        .Type = GetType(CALNENIX.API.MarketingInfo.IMarketingMailMaster)
        .PropertyType = PropertyTypeEnum.List
        .Caption = "Key Code Info"
        .Description = "This list property displays information about the key code."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingMailMasters)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.AllowWriteOnInsert))
        .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.AllowWriteOnInsert))
        .Relationship.Add(New RelationshipPair("KeyCode", "KeyCode", True, ValuePropogationFlags.AllowWriteOnInsert))
        .Relationship.RelationshipType = RelationshipTypeEnum.Compositional
        .AccessModifier = AccessModifiers.Private
      End With
      mySchema.Add(KeyCodeInfo)

#End Region

      ' The schema is registered in Schemas only after every property has been added to it.
      Schemas.Add(mySchema)

    End Sub

#End Region

    ''' <summary>
    ''' Looks up a public static PropertyDescriptors method on the resolved item type, with
    ''' FlattenHierarchy so that one declared on a base class is also found, and invokes it with no
    ''' target and no arguments. If no such method exists, it falls back to
    ''' TypeDescriptor.GetProperties for that type, which applies neither the Bindable filter nor
    ''' the ordering that MarketingMailDetail's method applies.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim Type As System.Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MarketingInfo.IMarketingMailFaxComment))
      Dim pd As System.Reflection.MethodInfo = Type.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      If (pd Is Nothing) Then Return System.ComponentModel.TypeDescriptor.GetProperties(Type)
      Return CType(pd.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function

  End Class

End Namespace
