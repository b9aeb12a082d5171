' Holds a list of ApplicationGdprDataTable items and describes how they map to the
' APP_GDPR_DATA_TABLE table. InitializeClass records the list and item interfaces and resolves
' their concrete types through App.GetAPITypeForInterface. InitializeSchema then builds a Schema
' whose property Names must match the Getter and Setter keys of the item class and whose
' ColumnNames map them to database columns. Fill narrows the base Filter to one id before loading.
' Add, AddNew, CreateNew, Remove and Item are strongly typed wrappers over
' BusinessObjectCollection. PropertyDescriptors forwards to the item class so both report the same
' binding metadata.
Option Strict Off
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace ApplicationInfo

  ''' <summary>
  ''' A collection of Application Gdpr Data Table objects
  ''' </summary>
  <Global.System.Serializable(),
  Global.System.ComponentModel.Description("A collection of Application Gdpr Data Table objects"),
  Global.System.ComponentModel.ListBindable(True),
  Global.System.ComponentModel.Bindable(True)>
  Public Class ApplicationGdprDataTables
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataTables

#Region "Constuctors"
    ''' <summary>
    ''' Creates an empty collection with no organisation or parent context.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Scopes the collection to an organisation and organisation unit, whose use is left to the
    ''' base class.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Used for child collections; the Name given here survives InitializeClass because only an
    ''' empty name is replaced.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor required by the Serializable attribute.
    ''' </summary>
    Public Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' InitializeSchema reads _ListInterface.FullName, so this method must have set _ListInterface
    ''' before the schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If Name.Length = 0 Then
        Name = "ApplicationGdprDataTables"
      End If
      MyBase.CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo
      _ListInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationGdprDataTables)
      ' Maps the interface to its concrete class at run time, so a registered subclass can replace
      ' the default implementation.
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationGdprDataTable)
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Return a strongy typed reference to the item at nIndex
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationGdprDataTable
      Get
        ' Out-of-range indexes return Nothing instead of throwing; for example, with 3 items,
        ' index 3 or -1 yields Nothing. And evaluates both sides, which is harmless for these
        ' comparisons.
        If nIndex >= 0 And nIndex < Items.Count Then
          Return CType(MyBase.Item(nIndex), CALNENIX.API.ApplicationInfo.IApplicationGdprDataTable)
        End If
        Return Nothing
      End Get
    End Property

#End Region

#Region "Sub-Classes"

#End Region

#Region "Data Access"
#Region "Fill"

    ''' <summary>
    ''' Reset clears any earlier conditions so that repeated calls do not stack filters, then the
    ''' inherited parameterless Fill loads using only this id condition.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal ApplicationGdprDataTableId As String)
      Filter.Reset()
      Filter.Add("ApplicationGdprDataTableId", ApplicationGdprDataTableId)
      Fill()
    End Sub

#End Region

#End Region

#Region "Relationship Methods"

#End Region

#Region "Collection Management"
#Region "Add"

    ''' <summary>
    ''' Returns Count - 1 after the add; for example, adding to a collection of 4 returns 4, the
    ''' position of an appended item.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationGdprDataTable) As Integer
      MyBase.Add(CType(Item, IBusinessObject))

      Return Count - 1
    End Function

#End Region

#Region "AddNew"

    ''' <summary>
    ''' Casts the base AddNew result to the item interface; the concrete type comes from _ItemType
    ''' set in InitializeClass.
    ''' </summary>
    Public Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationGdprDataTable
      Return CType(MyBase.AddNew, CALNENIX.API.ApplicationInfo.IApplicationGdprDataTable)
    End Function

    ''' <summary>
    ''' Sets IsNewObjectFlag explicitly on the object from BaseCreateNew before returning it.
    ''' </summary>
    Public Overloads Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationGdprDataTable
      Dim Item As IBusinessObject = MyBase.BaseCreateNew()
      Item.IsNewObjectFlag = True
      Return CType(Item, CALNENIX.API.ApplicationInfo.IApplicationGdprDataTable)
    End Function

#End Region

#Region "Remove"

    ''' <summary>
    ''' Casts to IBusinessObject so the base removal overload is chosen rather than this one.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationGdprDataTable)
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region

#End Region

#Region "Design-Time"

    ''' <summary>
    ''' Each property entry's Name must equal the key that ApplicationGdprDataTable passes to
    ''' Getter/Setter, and ColumnName gives the database column.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
      Schema.Name = _ListInterface.FullName
      Schema.ItemCaption = "Application Gdpr Data Table"
      ' The database table behind the collection; DatabaseObjectType marks it as a table rather
      ' than another kind of object.
      Schema.TableName = "APP_GDPR_DATA_TABLE"
      Schema.DatabaseObjectType = Global.CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

      Dim ApplicationGdprDataTableIdProperty As New StringValuePropertyInfo
      With ApplicationGdprDataTableIdProperty
        .Name = "ApplicationGdprDataTableId"
        .ColumnName = "APP_GDPR_DATA_TABLE_ID"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Common
        .Caption = "Application Gdpr Data Table Id"
        .Description = "Application Gdpr Data Table Id"
        .IsValueType = True
        .IsRequired = True
        ' The only entry with a KeyPosition, so records are identified by this id alone; Fill(Id)
        ' filters on the same property.
        .KeyPosition = 1
        .MaxLength = 9
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      Schema.Add(ApplicationGdprDataTableIdProperty)

      Dim TableNameProperty As New StringValuePropertyInfo
      With TableNameProperty
        .Name = "TableName"
        .ColumnName = "TABLE_NAME"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Common
        .Caption = "Table Name"
        .Description = "Table Name"
        .IsValueType = True
        .MaxLength = 200
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      Schema.Add(TableNameProperty)

      Dim ActionCodeProperty As New StringValuePropertyInfo
      With ActionCodeProperty
        .Name = "ActionCode"
        .ColumnName = "ACTION_CODE"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Common
        .Caption = "Action"
        .Description = "Action"
        .IsValueType = True
        .MaxLength = 200
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      Schema.Add(ActionCodeProperty)

      Dim IncludeInReportFlagProperty As New StringValuePropertyInfo
      With IncludeInReportFlagProperty
        .Name = "IncludeInReportFlag"
        .ColumnName = "INCLUDE_IN_REPORT_FLAG"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Common
        .Caption = "Include In Report"
        .Description = "Include In Report"
        .IsValueType = True
        .IsRequired = True
        ' One character, required, TypeRef YES_NO, which matches the String type of
        ' IncludeInReportFlag on the item.
        .MaxLength = 1
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      Schema.Add(IncludeInReportFlagProperty)

      Dim McidColumnNameProperty As New StringValuePropertyInfo
      With McidColumnNameProperty
        .Name = "McidColumnName"
        .ColumnName = "MCID_COLUMN_NAME"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Common
        .Caption = "Mcid Column Name"
        .Description = "Mcid Column Name"
        .IsValueType = True
        ' Limited to 24 characters, the same limit as ScidColumnName.
        .MaxLength = 24
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      Schema.Add(McidColumnNameProperty)

      Dim ScidColumnNameProperty As New StringValuePropertyInfo
      With ScidColumnNameProperty
        .Name = "ScidColumnName"
        .ColumnName = "SCID_COLUMN_NAME"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Common
        .Caption = "Scid Column Name"
        .Description = "Scid Column Name"
        .IsValueType = True
        .MaxLength = 24
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      Schema.Add(ScidColumnNameProperty)

      Dim AddedOnProperty As New DateValuePropertyInfo
      With AddedOnProperty
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Common
        .Caption = "Added On"
        .Description = "Added On"
        .IsValueType = True
        ' Date.Today is evaluated when this method runs, so the default holds the date on which
        ' the schema was built.
        .DefaultValue = Date.Today.Date
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      Schema.Add(AddedOnProperty)

      Dim AddedByProperty As New StringValuePropertyInfo
      With AddedByProperty
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Common
        .Caption = "Added By"
        .Description = "Added By"
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = "user_name"
        .MaxLength = 20
        ' AsEntered capitalization keeps user ids exactly as supplied, as it also does for
        ' ChangedBy.
        .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.AsEntered
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      Schema.Add(AddedByProperty)

      Dim ChangedOnProperty As New DateValuePropertyInfo
      With ChangedOnProperty
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Common
        .Caption = "Changed On"
        .Description = "Changed On"
        .IsValueType = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      Schema.Add(ChangedOnProperty)

      Dim ChangedByProperty As New StringValuePropertyInfo
      With ChangedByProperty
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Common
        .Caption = "Changed By"
        .Description = "Changed By"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.AsEntered
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      Schema.Add(ChangedByProperty)

      Dim ConcurrencyIdProperty As New StringValuePropertyInfo
      With ConcurrencyIdProperty
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Common
        .Caption = "Concurrency Id"
        .Description = "Concurrency Id"
        .IsValueType = True
        .IsRequired = True
        ' The default is the string "0", matching the String type of ConcurrencyId on the item.
        .DefaultValue = "0"
        .MaxLength = 9
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      Schema.Add(ConcurrencyIdProperty)

      ' A child list, not a column: it has no ColumnName and IsValueType False, and it is filled
      ' through the relationship set up below.
      Dim ColumnesProperty As New ListPropertyInfo
      With ColumnesProperty
        .Name = "Columnes"
        .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationGdprDataColumnes)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Child
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationGdprDataColumnes)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        ' Links the child collection through ApplicationGdprDataTableId with GetSet propagation;
        ' the second argument is left empty.
        .Relationship.Add(New RelationshipPair("ApplicationGdprDataTableId", "", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.GetSet))
        .Relationship.RelationshipType = Global.CALNENIX.Enumerations.RelationshipTypeEnum.OneToMany
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
      End With
      Schema.Add(ColumnesProperty)

      ' The schema takes effect only once it is added to Schemas; entries built above but not
      ' added here are ignored.
      Schemas.Add(Schema)

    End Sub


    ''' <summary>
    ''' This function is a wrapper for the GetProperties method of
    ''' the class returned by App.GetAPITypeForInterface(GetType(IMyInterface)).  The purpose of this
    ''' function is to provide metadata about the properties for a given class within the 
    ''' context of the namespace in which it is instantiated.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim objType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationGdprDataTable))
      ' FlattenHierarchy also finds public shared methods declared on base classes of the resolved
      ' type; the flags are distinct bits, so + combines them like Or.
      Dim Method As Reflection.MethodInfo = objType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public + Global.System.Reflection.BindingFlags.Static + Reflection.BindingFlags.FlattenHierarchy)
      If Method Is Nothing Then
        ' Fallback when no such method exists: plain TypeDescriptor metadata with no Bindable
        ' filter and no fixed order.
        Return TypeDescriptor.GetProperties(objType)
      Else
        ' Invokes the shared method with no instance and no arguments, so it returns the same
        ' ordered, filtered set as ApplicationGdprDataTable.PropertyDescriptors.
        Return CType(Method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function

#End Region

  End Class

End Namespace
