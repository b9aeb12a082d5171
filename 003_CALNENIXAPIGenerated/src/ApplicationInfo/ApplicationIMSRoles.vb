Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared

Namespace ApplicationInfo

  ''' <summary>
  ''' A collection of Application IMS Role objects
  ''' </summary>
  ''' <remarks></remarks>
  <Serializable(), Description("A collection of Application IMS Role objects"), Bindable(True), ComponentModel.ListBindable(True)>
  Public Class ApplicationIMSRoles : Inherits BusinessObjectCollection : Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRoles

#Region " Public: Initialization "

    ''' <summary>
    ''' Creates a new instance of the class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates a new instance of the class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates a new instance of the class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Creates a new instance of the class from serialized data.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Initializes the class.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeClass()
      ' A name already given through the Name/ParentObject constructor is kept; the default
      ' applies only when the name is still empty.
      If Me.Name.Length = 0 Then Me.Name = "ApplicationIMSRoles"
      Me.CALNENIXNamespace = Enumerations.NamespaceEnum.ApplicationInfo
      Me._ListInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationIMSRoles)
      ' The list type is resolved from the interface through App rather than fixed here, so the
      ' concrete type comes from App's mapping and not from this class.
      Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationIMSRole)
      ' The item type is resolved the same way, so the item type and the list type can be remapped
      ' independently.
      Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub
#End Region

#Region " Public: Collection Members "

    ''' <summary>
    ''' Gets a <see cref="ApplicationIMSRole" /> object from the collection by its index position in the collection.
    ''' </summary>
    ''' <param name="nIndex">The index position of the object to return.</param>
    ''' <returns>An <see cref="ApplicationIMSRole" /> object at the specified position in the collection, or null if the index is out of range.</returns>	
    ''' <remarks></remarks>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationIMSRole Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRoles.Item
      Get
        ' An out-of-range index, including any negative one, returns Nothing instead of throwing.
        ' Callers must check for Nothing. Both comparisons are always evaluated because the
        ' operator is And, which is harmless here.
        If nIndex >= 0 And nIndex < Me.Items.Count Then Return CType(MyBase.Item(nIndex), CALNENIX.API.ApplicationInfo.IApplicationIMSRole)
        Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' Loads the rows for the specified IMS role from the database. 
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Overloads Sub Fill(ByVal IMSRole As String) Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRoles.Fill
      ' The filter is reset first so that criteria left over from an earlier Fill do not narrow
      ' this load. After the reset, IMSRole is the only criterion.
      Me.Filter.Reset()
      Me.Filter.Add("IMSRole", IMSRole)
      Me.Fill()
    End Sub

    ''' <summary>
    ''' Adds a previously created <see cref="ApplicationIMSRole" /> object to the collection. If you mark the object as dirty before adding it to the collection, then it’s status will be set to ObjectStatus.Add, adding the object to the database when the collection’s Save method is called. If you do not make the object dirty before adding it to the collection, then the object’s status will remain ObjectStatus.Synched, and the object will not be updated into the database when the collection is saved.
    ''' </summary>
    ''' <param name="Item">The <see cref="ApplicationIMSRole" /> object to be added to the collection.</param>
    ''' <returns>The ordinal index into the collection of the item added to the collection. You can use the index value returned to access the item directly from the collection using the Item property.</returns>	
    ''' <remarks></remarks>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationIMSRole) As Integer Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRoles.Add
      MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
      ' This relies on the base Add appending at the end. With 3 items already present, the new
      ' item's index is 3.
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Creates a new <see cref="ApplicationIMSRole" /> object and adds it to the collection. Note that by creating the object explicitly, and adding it to an existing collection, the new object’s status will be set to ObjectStatus.Add. Because it’s status was set to Add, the object will be added to the database when the collection’s Save method is called.
    ''' </summary>
    ''' <returns>An <see cref="ApplicationIMSRole" /> object.</returns>	
    ''' <remarks></remarks>
    Public Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationIMSRole Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRoles.AddNew
      Return CType(MyBase.AddNew, CALNENIX.API.ApplicationInfo.IApplicationIMSRole)
    End Function

    ''' <summary>
    ''' Creates a new <see cref="ApplicationIMSRole" /> object, but does not add it to the collection. The object is initialized with valid default values for its properties. The object’s status is set to ObjectStatus.Temporary, so when the collection’s Save method is called, the object will not be updated to the database. You can call the object’s MakeDirty method if you want to set the statusDirty, and cause the object to be updated to the database when the collection is saved.
    ''' </summary>
    ''' <returns>An <see cref="ApplicationIMSRole" /> object.</returns>	
    ''' <remarks></remarks>
    Public Overloads Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationIMSRole Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRoles.CreateNew
      Dim o As IBusinessObject = MyBase.BaseCreateNew()
      ' The new-object flag is set before the object is handed out. No collection is involved, so
      ' Add or MakeDirty still decides whether it reaches the database.
      o.IsNewObjectFlag = True
      Return CType(o, CALNENIX.API.ApplicationInfo.IApplicationIMSRole)
    End Function

    ''' <summary>
    ''' Removes a <see cref="ApplicationIMSRole" /> from the collection.
    ''' </summary>
    ''' <param name="Item">The <see cref="ApplicationIMSRole" /> to remove.</param>
    ''' <remarks></remarks>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationIMSRole) Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRoles.Remove
      MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
    End Sub

    ''' <summary>
    ''' Moves the selected role up or down in the list.
    ''' </summary>
    ''' <param name="IMSRole">The <see cref="ApplicationImsRole.IMSRole"/></param>
    ''' <param name="DirectionUp">The direction of movement</param>
    ''' <param name="ActiveOnly">Specifies if list should encompase active or all IMS Roles</param>
    ''' <remarks></remarks>
    Public Overridable Sub Move(ByVal IMSRole As String, ByVal DirectionUp As Boolean, ByVal ActiveOnly As Boolean) Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRoles.Move
      ' This always throws here. Calling it on this type fails at run time, so only an override
      ' supplies the behaviour.
      Throw New NotImplementedException(" Move is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    ''' <summary>
    ''' Returns a list of IMS Roles from the server
    ''' </summary>
    ''' <returns>List of IMS Roles</returns>
    ''' <remarks></remarks>
    Public Overridable Function GetRolesFromServer() As String Implements CALNENIX.API.ApplicationInfo.IApplicationIMSRoles.GetRolesFromServer
      ' This always throws here, as Move does. An override must supply the server lookup.
      Throw New NotImplementedException(" GetRolesFromServer is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

#End Region

#Region " Protected "

    ''' <summary>
    ''' Initialize the schema.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeSchema()
      Dim s As ISchema : s = New Schema()
      With s
        .Name = _ListInterface.FullName
        .ItemCaption = "Application IMS Role"
        .TableName = "APP_IMS_ROLE"
        ' CBool("False") evaluates to False, so the primary search group is not used.
        .UsePrimarySearchGroup = CBool("False")
        .DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' One variable is reused for every property. Each block must assign a new instance before
        ' its With, or the previous entry would be changed after it was added.
        Dim p As ValuePropertyInfo
        p = New StringValuePropertyInfo
        With p
          .Name = "IMSRole"
          .ColumnName = "IMS_ROLE"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Regular
          .Caption = "IMS Role ID"
          .Description = "IMS Role"
          .IsValueType = True
          .IsRequired = True
          ' IMSRole is the key, so it is read-only on update. Once a row exists, a different role
          ' ID means removing the row and adding a new one, not editing it.
          .IsReadOnly.OnUpdate = True
          ' This is the first and only key position, so each role ID identifies a single row.
          CType(p, StringValuePropertyInfo).KeyPosition = 1
          ' Role IDs are limited to 50 characters.
          CType(p, StringValuePropertyInfo).MaxLength = 50
          .AccessModifier = AccessModifiers.Library
          .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        .Add(p)

        p = New StringValuePropertyInfo
        With p
          .Name = "Description"
          .ColumnName = "DESCRIPTION"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Regular
          .Caption = "IMS Role Description"
          .Description = "Description"
          .IsValueType = True
          .IsRequired = True
          CType(p, StringValuePropertyInfo).MaxLength = 100
          .AccessModifier = AccessModifiers.Library
          .TypeRef = "COMMENTS_SHORT"
        End With
        .Add(p)

        p = New BooleanValuePropertyInfo
        With p
          .Name = "ActiveFlag"
          .ColumnName = "ACTIVE_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.Regular
          .Caption = "Active"
          .Description = "Active"
          .IsValueType = True
          ' New roles default to active.
          CType(p, BooleanValuePropertyInfo).DefaultValue = True
          .AccessModifier = AccessModifiers.Library
          .TypeRef = "YES_NO"
        End With
        .Add(p)

        p = New IntegerValuePropertyInfo
        With p
          .Name = "DisplayOrder"
          .ColumnName = "DISPLAY_ORDER"
          .Type = GetType(Integer)
          .PropertyType = PropertyTypeEnum.Regular
          .Caption = "Display Order"
          .Description = "Display Order"
          .IsValueType = True
          .IsRequired = True
          ' The default of 0 lies within the range 0..999, so a new role passes this check without
          ' being given an order.
          CType(p, IntegerValuePropertyInfo).DefaultValue = 0
          CType(p, IntegerValuePropertyInfo).MinValue = 0
          CType(p, IntegerValuePropertyInfo).MaxValue = 999
          .AccessModifier = AccessModifiers.Library
          .TypeRef = "SUB_SEQUENCE"
        End With
        .Add(p)

        p = New StringValuePropertyInfo
        With p
          .Name = "ImageFileName"
          .ColumnName = "IMAGE_FILE_NAME"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Regular
          .Caption = "Icon"
          .Description = "Image File Name"
          .IsValueType = True
          CType(p, StringValuePropertyInfo).MaxLength = 40
          .AccessModifier = AccessModifiers.Library
          .TypeRef = "FILE_NAME"
        End With
        .Add(p)

        p = New StringValuePropertyInfo
        With p
          .Name = "AlternateText"
          .ColumnName = "ALTERNATE_TEXT"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Regular
          .Caption = "Text"
          .Description = "Alternate Text"
          .IsValueType = True
          ' AlternateText holds at most 5 characters, so it is suited only to a very short toolbar
          ' label.
          CType(p, StringValuePropertyInfo).MaxLength = 5
          .AccessModifier = AccessModifiers.Library
          .TypeRef = "PARAGRAPH"
        End With
        .Add(p)

        p = New StringValuePropertyInfo
        With p
          .Name = "Command"
          .ColumnName = "COMMAND"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Regular
          .Caption = "Command"
          .Description = "Command"
          .IsValueType = True
          ' Command allows up to 2000 characters, far more than any other field here.
          CType(p, StringValuePropertyInfo).MaxLength = 2000
          .AccessModifier = AccessModifiers.Library
          .TypeRef = "SQLSTATEMENT"
        End With
        .Add(p)

        p = New StringValuePropertyInfo
        With p
          .Name = "TooltipText"
          .ColumnName = "TOOLTIP_TEXT"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Regular
          .Caption = "Tool Tip"
          .Description = "Tooltip Text"
          .IsValueType = True
          CType(p, StringValuePropertyInfo).MaxLength = 255
          .AccessModifier = AccessModifiers.Library
          .TypeRef = "LONG_DESCRIPTION"
        End With
        .Add(p)

        p = New StringValuePropertyInfo
        With p
          .Name = "AddedBy"
          .ColumnName = "ADDOPER"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Regular
          .Caption = "Added By"
          .Description = "Added By"
          .IsValueType = True
          .IsRequired = True
          CType(p, StringValuePropertyInfo).MaxLength = 20
          ' User IDs are forced to upper case, so mixed-case input is stored in upper case.
          CType(p, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Uppercase
          .AccessModifier = AccessModifiers.Library
          .TypeRef = "USER_ID"
        End With
        .Add(p)

        p = New DateValuePropertyInfo
        With p
          .Name = "AddedOn"
          .ColumnName = "ADDDATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.Regular
          .Caption = "Added On"
          .Description = "Added On"
          .IsValueType = True
          .IsRequired = True
          ' Date.Today is read once, when InitializeSchema runs. The default is that day's date,
          ' not the date the row is created or saved.
          CType(p, DateValuePropertyInfo).DefaultValue = Date.Today.Date
          .AccessModifier = AccessModifiers.Library
          .TypeRef = "datetime"
        End With
        .Add(p)

        p = New StringValuePropertyInfo
        With p
          .Name = "ChangedBy"
          .ColumnName = "MODOPER"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Regular
          .Caption = "Changed By"
          .Description = "Changed By"
          .IsValueType = True
          CType(p, StringValuePropertyInfo).MaxLength = 20
          ' ChangedBy follows the same 20-character, upper-case rule as AddedBy, but it is not
          ' required.
          CType(p, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Uppercase
          .AccessModifier = AccessModifiers.Library
          .TypeRef = "USER_ID"
        End With
        .Add(p)

        p = New DateValuePropertyInfo
        With p
          .Name = "ChangedOn"
          .ColumnName = "MODDATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.Regular
          .Caption = "Changed On"
          .Description = "Changed On"
          .IsValueType = True
          .AccessModifier = AccessModifiers.Library
          .TypeRef = "datetime"
        End With
        .Add(p)

        p = New LongValuePropertyInfo
        With p
          .Name = "ConcurrencyId"
          .ColumnName = "CONCURRENCY_ID"
          .Type = GetType(Long)
          .PropertyType = PropertyTypeEnum.Regular
          .Caption = "Concurrency Id"
          .Description = "Concurrency Id"
          .IsValueType = True
          .IsRequired = True
          CType(p, LongValuePropertyInfo).DefaultValue = 0
          ' The limits are ±999,999,999,999 (12 digits), well inside the range of Long.
          CType(p, LongValuePropertyInfo).MinValue = -999999999999
          CType(p, LongValuePropertyInfo).MaxValue = 999999999999
          .AccessModifier = AccessModifiers.Library
          .TypeRef = "CONCURRENCY_ID"
        End With
        .Add(p)

        ' No ColumnName is set, so Status has no table column. The item class keeps its value in a
        ' field of its own instead of going through Getter/Setter.
        p = New StringValuePropertyInfo
        With p
          .Name = "Status"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Regular
          .Caption = "Status"
          .Description = "Status"
          .IsValueType = True
          .AccessModifier = AccessModifiers.Library
        End With
        .Add(p)

        ' RoleExistsOnServer also has no column. Its default of False matches the uninitialised
        ' field in the item class.
        p = New BooleanValuePropertyInfo
        With p
          .Name = "RoleExistsOnServer"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.Regular
          .Caption = "Role Exists on Server"
          .Description = "Role Exists on Server"
          .IsValueType = True
          .AccessModifier = AccessModifiers.Library
          CType(p, BooleanValuePropertyInfo).DefaultValue = False
        End With
        .Add(p)

      End With
      ' The schema is registered only after every property has been added to it.
      Schemas.Add(s)
    End Sub
#End Region

#Region " Shared "

    ''' <summary>
    ''' Returns a list of property definitions. (Bindable collection of property descriptor objects)
    ''' </summary>
    ''' <returns>A PropertyDescriptorCollection object.</returns>	
    ''' <remarks></remarks>
    Public Overloads Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
      ' The item type is resolved through App, so the descriptors describe whatever concrete type
      ' App maps the interface to.
      Dim t As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationIMSRole))
      Dim mi As Reflection.MethodInfo
      ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class of the
      ' resolved type be found as well.
      mi = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
      If mi Is Nothing Then
        ' When the type has no such method, every property the TypeDescriptor reports is returned,
        ' unfiltered and unsorted.
        Return ComponentModel.TypeDescriptor.GetProperties(t)
      Else
        ' The method is static and takes no arguments, so it is invoked with no target and no
        ' parameters.
        Return CType(mi.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
      End If
    End Function

#End Region


  End Class
End Namespace
