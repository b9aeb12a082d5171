' Typed collection of ApplicationMetadataView items backed by the APP_META_VIEW database view.
' InitializeClass sets the collection's name, its namespace, and the list and item interfaces with
' their runtime types. InitializeSchema then names the schema after _ListInterface, so the
' interfaces must be set before the schema is built. The schema maps each item property to its
' column, makes Application and ViewName the two-part key, and declares three related lists;
' Fill(Application, ViewName) loads rows for one such key through Filter. The typed Item, Add,
' AddNew, CreateNew and Remove wrap the base members with casts to IApplicationMetadataView, and
' PropertyDescriptors delegates to the item type's own method when one exists.
Option Explicit On
Option Strict On
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Shared.StaticTools

Namespace ApplicationInfo

  <Serializable(), _
   System.ComponentModel.Bindable(True), _
   System.ComponentModel.ListBindable(True), _
   System.ComponentModel.Description("A collection of ApplicationMetadataView objects.")> _
  Public Class ApplicationMetadatasView
    Inherits BusinessObjectCollection
    Implements IApplicationMetadatasView


#Region "Constructors"
    Public Sub New()

      MyBase.New()

    End Sub


    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

      MyBase.New(OrgId, OrgUnitId)

    End Sub

    Public Sub New( _
      ByVal Name As String, _
      ByVal ParentObject As IBusinessObject)

      MyBase.New(Name, ParentObject)

    End Sub

    ''' <summary>
    ''' Deserialization constructor that goes with the Serializable attribute; it only forwards info
    ''' and context to BusinessObjectCollection.
    ''' </summary>
    Public Sub New( _
     ByVal info As System.Runtime.Serialization.SerializationInfo, _
     ByVal context As System.Runtime.Serialization.StreamingContext)

      MyBase.New(info, context)

    End Sub
#End Region


#Region "Overrides"
    '-----------------------------------------------------------------------
    'InitializeClass - You must Override this procedure to set any class variables.
    '-----------------------------------------------------------------------
    Protected Overrides Sub InitializeClass()

      ' Keeps any non-empty Name and falls back to the class name only when Name is empty; an
      ' empty string becomes ApplicationMetadatasView.
      If Me.Name.Length = 0 Then
        Me.Name = "ApplicationMetadatasView"
      End If

      MyBase.CALNENIXNamespace = NamespaceEnum.ApplicationInfo

      ' The list and item interfaces are stored first, and each is then turned into a runtime type
      ' through App.GetAPITypeForInterface. InitializeSchema later reads _ListInterface.FullName,
      ' so these must be set before it runs.
      MyBase._ListInterface = GetType(IApplicationMetadatasView)
      MyBase._ListType = App.GetAPITypeForInterface(MyBase._ListInterface)
      MyBase._ItemInterface = GetType(IApplicationMetadataView)
      MyBase._ItemType = App.GetAPITypeForInterface(MyBase._ItemInterface)

    End Sub


    '-----------------------------------------
    'Item - index accessor passing back the specific typed object.
    '-----------------------------------------
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IApplicationMetadataView Implements IApplicationMetadatasView.Item
      Get
        'sanity check the index
        If nIndex >= 0 And nIndex < Items.Count Then
          ' Out-of-range indices return Nothing instead of throwing: with three items, nIndex 3 or
          ' -1 yields Nothing, so callers must check the result.
          Return CType(MyBase.Item(nIndex), IApplicationMetadataView)
        Else
          'nIndex < 0 or nIndex >= number of items in the collection
          Return Nothing
        End If

      End Get

    End Property


    ''' <summary>
    ''' Loads items for one Application and ViewName pair, the two key properties that have
    ''' KeyPosition 1 and 2 in the schema.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal [Application] As String, ByVal [ViewName] As String)
      Filter.Reset()

      ' The criteria use the property names Application and ViewName, not the column names
      ' APPLICATION and VIEW_NAME.
      Filter.Add("Application", [Application])
      Filter.Add("ViewName", [ViewName])
      ' Runs the inherited parameterless Fill once the filter has been reset and the two key
      ' criteria added.
      Fill()
    End Sub


    '-----------------------------------------------------------------------
    'Add - Typed Add Method
    '-----------------------------------------------------------------------
    Public Shadows Function Add(ByVal Item As IApplicationMetadataView) As Integer Implements IApplicationMetadatasView.Add

      ' The item is widened to IBusinessObject for the base Add; an object that does not implement
      ' IBusinessObject makes this CType throw InvalidCastException.
      MyBase.Add(CType(Item, IBusinessObject))
      ' Reports the index as Count - 1, the last position after the add; adding to a list of 4
      ' items returns 4.
      Return Me.Count - 1

    End Function


    '-----------------------------------------------------------------------
    'AddNew - Adds a new item to the list and returns a typed item as a result.
    '-----------------------------------------------------------------------
    Public Shadows Function AddNew() As IApplicationMetadataView Implements IApplicationMetadatasView.AddNew

      ' DirectCast throws InvalidCastException if the base returns an object that does not
      ' implement IApplicationMetadataView, the interface from which InitializeClass derives
      ' _ItemType.
      Return DirectCast(MyBase.AddNew(), IApplicationMetadataView)

    End Function

    '-----------------------------------------------------------------------
    'CreateNew - Creates a new item and returns a typed item as a result.
    '-----------------------------------------------------------------------
    Public Function CreateNew() As IApplicationMetadataView Implements IApplicationMetadatasView.CreateNew
      ' Unlike AddNew, this goes through BaseCreateNew and sets IsNewObjectFlag to True on the
      ' result before casting it to the typed interface.
      Dim NewBO As IBusinessObject = MyBase.BaseCreateNew
      NewBO.IsNewObjectFlag = True
      Return DirectCast(NewBO, IApplicationMetadataView)

    End Function

    '-----------------------------------------------------------------------
    'Remove - Remove the specified Typed item from the collection.
    '-----------------------------------------------------------------------
    Public Shadows Sub Remove(ByVal Item As IApplicationMetadataView) Implements IApplicationMetadatasView.Remove

      MyBase.Remove(CType(Item, IBusinessObject))

    End Sub


    '-----------------------------------------------------------------------
    'InitializeSchema - You must declare a Schema for your object here
    '-----------------------------------------------------------------------
    Protected Overrides Sub InitializeSchema()

      Dim moSchema As ISchema = New Schema

      ' The schema is named after _ListInterface.FullName; if InitializeClass has not assigned
      ' _ListInterface yet, this line throws NullReferenceException.
      moSchema.Name = _ListInterface.FullName
      moSchema.ItemCaption = "Application Metadata View"

      ' Rows come from APP_META_VIEW, which is flagged as a database View rather than a table.
      moSchema.TableName = "APP_META_VIEW"
      moSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

      ' Application is the first key part: required, read-only on update, at most 12 characters
      ' and marked ForceUpper. Its Name must match the string that the item's Application property
      ' passes to Getter and Setter.
      With New StringValuePropertyInfo
        .Name = "Application"
        .ColumnName = "APPLICATION"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Application"
        .Description = "This value property displays the application."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        .MaxLength = 12
        .Capitalization = CapitalizationRuleEnum.ForceUpper
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "APPLICATION_CODE"
        moSchema.Add(CType(.Self, IPropertyInfo))
      End With


      ' ViewName is the second key part: required, read-only on update, up to 60 characters, and
      ' without a capitalization rule.
      With New StringValuePropertyInfo
        .Name = "ViewName"
        .ColumnName = "VIEW_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "View Name"
        .Description = "This value property displays the name."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 2
        .MaxLength = 60
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "META_TABLE_NAME"
        moSchema.Add(CType(.Self, IPropertyInfo))
      End With

      ' Description maps to the column DESCR, is required, and is limited to 50 characters.
      With New StringValuePropertyInfo
        .Name = "Description"
        .ColumnName = "DESCR"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Description"
        .Description = "This value property displays the description."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 50
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "MEDIUM_DESCRIPTION"
        moSchema.Add(CType(.Self, IPropertyInfo))
      End With

      ' The two flags map TRS_FILTER_1_FLAG and TRS_FILTER_2_FLAG to Boolean properties, both
      ' typed by the YES_NO reference.
      With New BooleanValuePropertyInfo
        .Name = "ReportingFilter1Flag"
        .ColumnName = "TRS_FILTER_1_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Reporting Filter 1"
        .Description = "This value property allows for the setting of the Reporting Filter 1 flag."
        .IsValueType = True
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "YES_NO"
        moSchema.Add(CType(.Self, IPropertyInfo))
      End With

      With New BooleanValuePropertyInfo
        .Name = "ReportingFilter2Flag"
        .ColumnName = "TRS_FILTER_2_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Reporting Filter 2"
        .Description = "This value property allows for the setting of the Reporting Filter 2 flag."
        .IsValueType = True
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "YES_NO"
        moSchema.Add(CType(.Self, IPropertyInfo))
      End With

      ' The audit columns are ADDOPER/ADDDATE and MODOPER/MODDATE. Only AddedBy is required, and
      ' both user columns allow 20 characters marked ForceUpper.
      With New StringValuePropertyInfo
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.ForceUpper
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "USER_ID"
        moSchema.Add(CType(.Self, IPropertyInfo))
      End With

      With New DateValuePropertyInfo
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "datetime"
        moSchema.Add(CType(.Self, IPropertyInfo))
      End With

      With New StringValuePropertyInfo
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.ForceUpper
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "USER_ID"
        moSchema.Add(CType(.Self, IPropertyInfo))
      End With

      With New DateValuePropertyInfo
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "datetime"
        moSchema.Add(CType(.Self, IPropertyInfo))
      End With

      ' ConcurrencyId is a Long limited to 0 through 999999999999; that literal is too large for
      ' Integer, so it is typed Long.
      With New LongValuePropertyInfo
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.PublicAccess
        .TypeRef = "CONCURRENCY_ID"
        moSchema.Add(CType(.Self, IPropertyInfo))
      End With

      ' Columns is a child list linked on both key parts, pairing Application with Application and
      ' ViewName with ViewName, each flagged OnlyOnCreateNew.
      With New ListPropertyInfo
        .Name = "Columns"
        .Type = GetType(IApplicationMetadataViewColumns)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = ""
        .Description = "This list property displays the columns."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IApplicationMetadataViewColumns)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.OnlyOnCreateNew))
        .Relationship.Add(New RelationshipPair("ViewName", "ViewName", True, ValuePropogationFlags.OnlyOnCreateNew))
        .Relationship.RelationshipType = RelationshipTypeEnum.RelatedChildObjects
        .AccessModifier = AccessModifiers.PublicAccess
        moSchema.Add(CType(.Self, IPropertyInfo))
      End With

      ' Unlike Columns, this relationship has only the ViewName pair and no Application pair.
      With New ListPropertyInfo
        .Name = "MetaQueryViewColumns"
        .Type = GetType(API.MetaDataInfo.IMetadataQueryViewColumns)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "Meta Query View Columns"
        .Description = "This list property displays the MetaQuery columns."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.MetaDataInfo.IMetadataQueryViewColumns)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("ViewName", "ViewName", True, ValuePropogationFlags.OnlyOnCreateNew))
        .Relationship.RelationshipType = RelationshipTypeEnum.RelatedChildObjects
        .AccessModifier = AccessModifiers.PublicAccess
        moSchema.Add(CType(.Self, IPropertyInfo))
      End With

      ' PersonaSecutiryApplicaiton is declared with the single-item type, but its target is the
      ' IPersonaSecurityApplications collection interface. It uses MaxOccurs 1, a BaseObjects
      ' relationship and only the Application pair.
      With New ListPropertyInfo
        .Name = "PersonaSecutiryApplicaiton"
        .Type = GetType(API.PersonaSecurityInfo.IPersonaSecurityApplication)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "PersonaSecutiryApplicaiton"
        .Description = "PersonaSecutiryApplicaiton list property will be used to manage APP_META_VIEW table"
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.PersonaSecurityInfo.IPersonaSecurityApplications)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.OnlyOnCreateNew))
        .Relationship.RelationshipType = RelationshipTypeEnum.BaseObjects
        .AccessModifier = AccessModifiers.PublicAccess
        moSchema.Add(CType(.Self, IPropertyInfo))
      End With

      ' Registers the finished schema with the collection; a property added to the item class
      ' needs a matching entry above, because its Getter and Setter keys refer to these names.
      Schemas.Add(moSchema)

    End Sub
#End Region


    ''' <summary>
    ''' Resolves the runtime item type, looks for a public Shared PropertyDescriptors method on it
    ''' or its base classes, and returns that method's result.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      Dim RuntimeType As Type = App.GetAPITypeForInterface(GetType(IApplicationMetadataView))
      ' FlattenHierarchy combined with Static lets GetMethod find a public Shared method declared
      ' on a base class of the runtime type, not only on the type itself.
      Dim contextMethod As System.Reflection.MethodInfo = _
        RuntimeType.GetMethod( _
        "PropertyDescriptors", _
        System.Reflection.BindingFlags.Public Or _
        System.Reflection.BindingFlags.FlattenHierarchy Or _
        System.Reflection.BindingFlags.Static)

      ' When no such method exists, TypeDescriptor.GetProperties returns the type's properties
      ' without the Bindable filter and the Order sort that
      ' ApplicationMetadataView.PropertyDescriptors applies.
      If contextMethod Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(RuntimeType)
      Else
        ' Invoke passes Nothing as the target and the arguments because the method is Shared and
        ' takes no parameters; for ApplicationMetadataView this returns its list sorted by the ten
        ' names.
        Return DirectCast(contextMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If

    End Function

  End Class

End Namespace
