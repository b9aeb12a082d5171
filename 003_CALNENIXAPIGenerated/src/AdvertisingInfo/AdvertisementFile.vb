' Defines a collection class and an item class for advertisement file records, both built on a
' shared business-object framework. The collection builds the schema that maps each item property
' to a column of ADV_ADVERTISEMENT_FILE, with its type, caption, limits and flags. The item reads
' and writes stored values by property name through the base Getter and Setter, and those names
' match the schema entries. IsFileUploadRequired and FilePath have no column and live in plain
' fields on the item. Concrete list and item types are resolved from their interfaces through
' Global.App.GetAPITypeForInterface, and the collection's PropertyDescriptors calls the resolved
' item type's own static method by reflection.
Imports CALNENIX
Imports CALNENIX.API
Imports CALNENIX.API.Core

Namespace AdvertisingInfo

#Region " AdvertisementFiles (Collection) "

  ''' <summary>
  ''' Typed, bindable list of advertisement file objects; most work is done by
  ''' BusinessObjectCollection, and this class adds typed access, a fill by key and the schema.
  ''' </summary>
  <Serializable()> _
  <System.ComponentModel.Bindable(True)> _
  <System.ComponentModel.ListBindable(True)> _
  <System.ComponentModel.Description("A collection of Advertisement File objects")> _
  Public Class AdvertisementFiles
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.AdvertisingInfo.IAdvertisementFiles

#Region " Constructors "

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Passes the organisation and unit identifiers straight to the base collection.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Passes a name and owning object to the base; a name given here is kept by InitializeClass,
    ''' which only assigns a default when the name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor, needed because the class is marked Serializable.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the collection's identity and types; the list and item types come from the
    ''' interface-to-type mapping in App, so whatever type App maps an interface to is what the
    ''' collection creates and holds.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' A name that is already set is left alone; only an empty name falls back to
      ' "AdvertisementFiles".
      If Me.Name.Length = 0 Then
        Me.Name = "AdvertisementFiles"
      End If
      Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AdvertisingInfo
      Me._ListInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisementFiles)
      Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisementFile)
      Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

#End Region

#Region " Intrinsic Methods "

    ''' <summary>
    ''' Typed indexer that returns Nothing instead of throwing for a bad index; with three items,
    ''' indexes 0 to 2 return objects while -1 or 3 return Nothing.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisementFile Implements CALNENIX.API.AdvertisingInfo.IAdvertisementFiles.Item
      Get
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.AdvertisingInfo.IAdvertisementFile)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Loads the single record with the given key; the filter is reset first so conditions from an
    ''' earlier fill don't narrow the query, then the key is added as text, e.g. 42 becomes "42",
    ''' and the parameterless Fill runs.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal AdvertisementFileId As Long)
      Me.Filter.Reset()
      Me.Filter.Add("AdvertisementFileId", CStr(AdvertisementFileId))
      Me.Fill()
    End Sub

    ''' <summary>
    ''' Adds an item and returns Count - 1, the index of the last item; with two items already
    ''' present the result is 2, which is the new item when the base Add appends.
    ''' </summary>
    Public Shadows Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisementFile) As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisementFiles.Add
      MyBase.Add(Item)
      Return Count - 1
    End Function

    ''' <summary>
    ''' Delegates to the base AddNew and exposes the result through the item interface.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisementFile Implements CALNENIX.API.AdvertisingInfo.IAdvertisementFiles.AddNew
      Return DirectCast(MyBase.AddNew, CALNENIX.API.AdvertisingInfo.IAdvertisementFile)
    End Function

    ''' <summary>
    ''' Gets an object from BaseCreateNew and sets IsNewObjectFlag on it before returning it as the
    ''' item interface.
    ''' </summary>
    Public Shadows Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisementFile Implements CALNENIX.API.AdvertisingInfo.IAdvertisementFiles.CreateNew
      Dim o As IBusinessObject = MyBase.BaseCreateNew
      o.IsNewObjectFlag = True
      Return DirectCast(o, CALNENIX.API.AdvertisingInfo.IAdvertisementFile)
    End Function

    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisementFile) Implements CALNENIX.API.AdvertisingInfo.IAdvertisementFiles.Remove
      MyBase.Remove(Item)
    End Sub

#End Region

#Region " Schema "

    ''' <summary>
    ''' Builds one Schema named after the list interface's full name and adds a property entry for
    ''' each stored or transient item property, then registers it with the collection.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim o As New Schema
      Dim p As PropertyInfo

      o.Name = Me._ListInterface.FullName
      o.ItemCaption = "Advertisement File"
      o.TableName = "ADV_ADVERTISEMENT_FILE"
      o.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' Primary key: key position 1, auto-numbered with the number generated up front, required,
      ' read-only on update, range 0 to 999999999999.
      p = New LongValuePropertyInfo
      With DirectCast(p, LongValuePropertyInfo)
        .Name = "AdvertisementFileId"
        .ColumnName = "ADVERTISEMENT_FILE_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Advertisement File ID"
        .Description = "This value property displays the advertisement file ID."
        .IsValueType = True
        .IsAutoNumbered = True
        .IsNumberGeneratedUpfront = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Read_Write
        .TypeRef = "NUMERIC_ID"
      End With
      o.Add(p)

      ' Required link to the owning advertisement; like the key it is flagged read-only on update,
      ' so it is set when the record is first stored.
      p = New LongValuePropertyInfo
      With DirectCast(p, LongValuePropertyInfo)
        .Name = "AdvertisementId"
        .ColumnName = "ADVERTISEMENT_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Advertisement ID"
        .Description = "This value property displays the advertisement ID."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Read_Write
        .TypeRef = "NUMERIC_ID"
      End With
      o.Add(p)

      ' ReceivedDate is required and its default comes from the server clock.
      p = New DateValuePropertyInfo
      With DirectCast(p, DateValuePropertyInfo)
        .Name = "ReceivedDate"
        .ColumnName = "RECEIVED_DATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Date Received"
        .Description = "This value property displays the date the advertisement was received."
        .IsValueType = True
        .IsRequired = True
        ' The default is read once, when this schema is built, and .Date drops the time part, so a
        ' server time of 14:35 yields midnight of that day.
        .DefaultValue = Global.App.ServerDateTime.Date
        .AccessModifier = Enumerations.AccessModifiers.Read_Write
        .TypeRef = "datetime"
      End With
      o.Add(p)

      ' FileName and FileDescription are optional text columns capped at 200 and 255 characters.
      p = New StringValuePropertyInfo
      With DirectCast(p, StringValuePropertyInfo)
        .Name = "FileName"
        .ColumnName = "FILE_NAME"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "File Name"
        .Description = "This value property displays the file name."
        .IsValueType = True
        .MaxLength = 200
        .AccessModifier = Enumerations.AccessModifiers.Read_Write
        .TypeRef = "FILE_PATH"
      End With
      o.Add(p)

      p = New StringValuePropertyInfo
      With DirectCast(p, StringValuePropertyInfo)
        .Name = "FileDescription"
        .ColumnName = "FILE_DESCR"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Description"
        .Description = "This value property displays the file's description."
        .IsValueType = True
        .MaxLength = 255
        .AccessModifier = Enumerations.AccessModifiers.Read_Write
        .TypeRef = "LONG_DESCRIPTION"
      End With
      o.Add(p)

      ' Audit user columns are capped at 20 characters and marked for uppercase; AddedBy is
      ' required, ChangedBy is not.
      p = New StringValuePropertyInfo
      With DirectCast(p, StringValuePropertyInfo)
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Read_Write
        .TypeRef = "USER_ID"
      End With
      o.Add(p)

      ' AddedOn is required and ChangedOn is optional; the item exposes all four audit values as
      ' read-only.
      p = New DateValuePropertyInfo
      With DirectCast(p, DateValuePropertyInfo)
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.Read_Write
        .TypeRef = "datetime"
      End With
      o.Add(p)

      p = New StringValuePropertyInfo
      With DirectCast(p, StringValuePropertyInfo)
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Read_Write
        .TypeRef = "USER_ID"
      End With
      o.Add(p)

      p = New DateValuePropertyInfo
      With DirectCast(p, DateValuePropertyInfo)
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Read_Write
        .TypeRef = "datetime"
      End With
      o.Add(p)

      ' ConcurrencyId defaults to 0 and, unlike the ID columns, its range also allows negatives
      ' down to -999999999999.
      p = New LongValuePropertyInfo
      With DirectCast(p, LongValuePropertyInfo)
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Read_Write
        .TypeRef = "CONCURRENCY_ID"
      End With
      o.Add(p)

      ' Code-list property: the Type and Subsystem parameters choose which set of codes is valid,
      ' here FILE_TYPE codes for the ADV subsystem, and a value is required.
      p = New CodePropertyInfo
      With DirectCast(p, CodePropertyInfo)
        .Name = "FileTypeCode"
        .ColumnName = "FILE_TYPE_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.Code
        .Type = GetType(AppCode)
        .Caption = "File Type"
        .Description = "This code property displays a list of File Type codes."
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.Read_Write
        .Parameters.Add(New CodeParameter("Type", "FILE_TYPE", False))
        .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
      End With
      o.Add(p)

      ' No ColumnName is set for this and the next entry; their values are kept in fields on
      ' AdvertisementFile rather than read through Getter.
      p = New BooleanValuePropertyInfo
      With DirectCast(p, BooleanValuePropertyInfo)
        .Name = "IsFileUploadRequired"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = ""
        .Description = "This transient property displays whether file upload is required"
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Read_Write
      End With
      o.Add(p)

      p = New StringValuePropertyInfo
      With DirectCast(p, StringValuePropertyInfo)
        .Name = "FilePath"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "File Path"
        .Description = "This transient property displays the file name with the full file path."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Read_Write
      End With
      o.Add(p)

      ' Nothing is registered until every property has been added, so the schema is complete when
      ' it reaches the collection.
      Me.Schemas.Add(o)

    End Sub

#End Region

#Region " PropertyDescriptors "

    ''' <summary>
    ''' Returns the item properties for binding; the item type is resolved from its interface, then
    ''' a public static PropertyDescriptors method is looked up, FlattenHierarchy letting an
    ''' inherited static one qualify.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim t As Type
      Dim mi As System.Reflection.MethodInfo

      t = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisementFile))
      mi = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static _
                                            Or System.Reflection.BindingFlags.Public _
                                            Or System.Reflection.BindingFlags.FlattenHierarchy)
      ' If the resolved type has no such method, the standard TypeDescriptor property list for the
      ' type is used instead.
      If mi Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(t)
      Else
        ' The method is static, so it is invoked with no target and no arguments.
        Return DirectCast(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function

#End Region

  End Class

#End Region

#Region " AdvertisementFile "

  ''' <summary>
  ''' One advertisement file record; stored properties go through the base Getter and Setter by
  ''' name, transient ones through the fields below.
  ''' </summary>
  <Serializable()> _
  <System.ComponentModel.Description("Advertisement File")> _
  Public Class AdvertisementFile
    Inherits BusinessObject
    Implements CALNENIX.API.AdvertisingInfo.IAdvertisementFile

    '--- property value holders (transient properties only)
    Friend _IsFileUploadRequired As Boolean
    ''' <summary>
    ''' Transient values, not columns; FilePath starts as an empty string rather than Nothing, so
    ''' its getter returns text before anything is assigned.
    ''' </summary>
    Friend _FilePath As String = String.Empty

#Region " Constructors "

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates an item belonging to a collection with no data row; the three-argument form supplies
    ''' a row to load from.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Tells the framework which collection class holds this item type.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        Return GetType(AdvertisementFiles)
      End Get
    End Property

#End Region

#Region " Property Accessors "

    Public Overridable Property AdvertisementFileId() As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisementFile.AdvertisementFileId
      Get
        ' Getter returns an untyped value, so each accessor converts it to the declared type with
        ' CLng, CDate, CStr or DirectCast.
        Return CLng(Me.Getter("AdvertisementFileId"))
      End Get
      Set(ByVal Value As Long)
        Me.Setter("AdvertisementFileId", Value)
      End Set
    End Property

    Public Overridable Property AdvertisementId() As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisementFile.AdvertisementId
      Get
        Return CLng(Me.Getter("AdvertisementId"))
      End Get
      Set(ByVal Value As Long)
        Me.Setter("AdvertisementId", Value)
      End Set
    End Property

    Public Overridable Property ReceivedDate() As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisementFile.ReceivedDate
      Get
        Return CDate(Me.Getter("ReceivedDate"))
      End Get
      Set(ByVal Value As Date)
        Me.Setter("ReceivedDate", Value)
      End Set
    End Property

    Public Overridable Property FileTypeCode() As ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisementFile.FileTypeCode
      Get
        Return DirectCast(Me.Getter("FileTypeCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Me.Setter("FileTypeCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' Text view of the file type code; the getter passes True as Getter's second argument and
    ''' converts the result to a string.
    ''' </summary>
    Public Property FileTypeCodeString() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisementFile.FileTypeCodeString
      Get
        Return CStr(Me.Getter("FileTypeCode", True))
      End Get
      Set(ByVal Value As String)
        ' The setter goes through the current FileTypeCode to reach its List, looks up the given
        ' text there and converts the match to a code object, so FileTypeCode must return an
        ' object when this runs.
        Me.FileTypeCode = Me.FileTypeCode.List(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property FileName() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisementFile.FileName
      Get
        Return CStr(Me.Getter("FileName"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("FileName", Value)
      End Set
    End Property

    Public Overridable Property FileDescription() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisementFile.FileDescription
      Get
        Return CStr(Me.Getter("FileDescription"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("FileDescription", Value)
      End Set
    End Property

    ''' <summary>
    ''' Audit and concurrency properties have getters only, so callers can read but not assign them
    ''' through this class.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisementFile.AddedBy
      Get
        Return CStr(Me.Getter("AddedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisementFile.AddedOn
      Get
        Return CDate(Me.Getter("AddedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisementFile.ChangedBy
      Get
        Return CStr(Me.Getter("ChangedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisementFile.ChangedOn
      Get
        Return CDate(Me.Getter("ChangedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisementFile.ConcurrencyId
      Get
        Return CLng(Me.Getter("ConcurrencyId"))
      End Get
    End Property

    ''' <inheritdoc cref="CALNENIX.API.AdvertisingInfo.IAdvertisementFile.IsFileUploadRequired"/>
    Public Overridable Property IsFileUploadRequired() As Boolean Implements CALNENIX.API.AdvertisingInfo.IAdvertisementFile.IsFileUploadRequired
      Get
        ' Read straight from the field; no Getter call and no schema column is involved.
        Return _IsFileUploadRequired
      End Get
      Set(ByVal Value As Boolean)
        _IsFileUploadRequired = Value
      End Set
    End Property

    ''' <inheritdoc cref="CALNENIX.API.AdvertisingInfo.IAdvertisementFile.FilePath"/>
    Public Overridable Property FilePath() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisementFile.FilePath
      Get
        Return _FilePath
      End Get
      Set(ByVal Value As String)
        _FilePath = Value
      End Set
    End Property

#End Region

#Region " PropertyDescriptors "

    ''' <summary>
    ''' Shared replacement for the base method, found by the collection's reflection call; it
    ''' returns the bindable properties of the resolved item type, ordered by the names list.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim a(0) As System.Attribute
      Dim props As System.ComponentModel.PropertyDescriptorCollection
      ' An upper bound of 10 gives eleven slots, one for each stored property name below.
      Dim names(10) As String

      names(0) = "AdvertisementFileId"
      names(1) = "AdvertisementId"
      names(2) = "ReceivedDate"
      names(3) = "FileTypeCode"
      names(4) = "FileName"
      names(5) = "FileDescription"
      names(6) = "AddedBy"
      names(7) = "AddedOn"
      names(8) = "ChangedBy"
      names(9) = "ChangedOn"
      names(10) = "ConcurrencyId"

      ' Only properties carrying Bindable(True) are returned from the type cache.
      a(0) = New System.ComponentModel.BindableAttribute(True)
      props = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisementFile)), a)
      ' Sort puts the listed names first in this order and the remaining properties after them,
      ' sorted by name.
      Return props.Sort(names)
    End Function

#End Region

  End Class

#End Region

End Namespace
