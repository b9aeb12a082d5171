' Gives typed collection access to the reporting user file records stored in table TRS_USER_FILE.
' InitializeClass sets the collection name and namespace, and resolves the list and item
' interfaces to concrete API types through [Global].App. InitializeSchema reads _ListInterface, so
' it depends on InitializeClass having set that field first. It then builds one schema describing
' each column, its key position, limits and capitalization. The keyed Fill overload turns five key
' values into filter conditions and runs the base Fill, while Item, Add, AddNew, CreateNew and
' Remove wrap base collection members with the item interface type.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ReportingInfo
''' <summary>
''' Serializable pairs with the serialization constructor below, and ListBindable(True) lets
''' designers offer the collection itself as a list data source.
''' </summary>
<Serializable()> _
<System.ComponentModel.Description("A collection of ReportingUserFile objects.")> _
<System.ComponentModel.Bindable(True)> _
<System.ComponentModel.ListBindable(True)> _
Public Class ReportingUserFiles
	Inherits BusinessObjectCollection
    Implements CALNENIX.API.ReportingInfo.IReportingUserFiles

#Region "Constructors"

	''' <summary>
    ''' Creates a new instance of the ReportingUserFiles object.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Creates a new instance of the ReportingUserFiles object specifying the organization and organization unit owner.
	''' </summary>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		' Records the owning organization and organization unit through the base constructor, and
		' adds nothing of its own.
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	''' <summary>
	''' Creates a new instance of the ReportingUserFiles object specifying its name and parent object.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
		' The name given here is kept by InitializeClass, which only supplies a default name when
		' this one is empty.
		MyBase.New(Name, ParentObject)
	End Sub

	''' <summary>
	''' Creates a new instance of the ReportingUserFiles object and initializes it from serialized data.
	''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        ' Hands the serialization info and context straight to the base, so this class stores no
        ' serialized state of its own.
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Class Initialization"
	''' <summary>
	''' This method initializes the class name as well as the types of the list and items.
	''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Only an empty name is replaced, so a name set earlier, for example through the
        ' name-and-parent constructor, is not overwritten.
        If (Name.Length = 0) Then Name = "ReportingUserFiles"
        Me.CALNENIXNamespace = Enumerations.NamespaceEnum.ReportingInfo
        _ListInterface = GetType(CALNENIX.API.ReportingInfo.IReportingUserFiles)
        ' The concrete list type is looked up from the interface at run time instead of being
        ' fixed, so the application's interface-to-type mapping decides which class backs the
        ' list; the item type on the next lines is found the same way.
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.ReportingInfo.IReportingUserFile)
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region

#Region "Properties"

    ''' <summary>
    ''' Default accessor for the List collection.  It is used to return a ReportingUserFile object at the specified index. If the index is invalid Nothing is returned.
    ''' </summary>
    ''' <param name="nIndex">Zero based index into the List.</param> 
    ''' <value>The ReportingUserFile object at the specified index or NOTHING.</value> 
    ''' <returns>ReportingUserFile object or NOTHING.</returns>
    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingUserFile Implements CALNENIX.API.ReportingInfo.IReportingUserFiles.Item
        Get
            ' Out-of-range indexes give Nothing instead of an exception; with three items, indexes
            ' 0 to 2 return items while -1 or 3 return Nothing. And evaluates both comparisons,
            ' which is harmless here because neither has side effects.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return Items(nIndex)
            End If

            Return Nothing
        End Get
    End Property

#End Region

#Region "Methods"

	Public Overridable Overloads Sub Fill(ByVal Application As String, ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal SetupCode As String, ByVal FileSeq As Integer)
		' The filter is reset before the five key values are added, so each call starts from the
		' same conditions rather than building on the previous call's filter.
		Filter.Reset()
		Filter.Add("Application", Application)
		Filter.Add("OrganizationId", OrganizationId)
		Filter.Add("OrganizationUnitId", OrganizationUnitId)
		' The filter takes string values, so the sequence number is converted with CStr; 5 becomes
		' "5" and -3 becomes "-3".
		Filter.Add("FileSeq", CStr(FileSeq))
		Filter.Add("SetupCode", SetupCode)
		' The parameterless Fill runs with the filter just built; the five values match key
		' positions 1 to 5 in the schema, so at most one record is expected.
		Fill()
	End Sub

    Public Overloads Function Add(ByVal Item As CALNENIX.API.ReportingInfo.IReportingUserFile) As Integer Implements CALNENIX.API.ReportingInfo.IReportingUserFiles.Add
        MyBase.Add(Item)
        ' Returns Count - 1, the last position, as the new item's index; after adding a third item
        ' to a list of two, the result is 2.
        Return Me.Count - 1
    End Function

    Public Overloads Function AddNew() As CALNENIX.API.ReportingInfo.IReportingUserFile Implements CALNENIX.API.ReportingInfo.IReportingUserFiles.AddNew
        Return MyBase.AddNew()
    End Function

    Public Overloads Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingUserFile Implements CALNENIX.API.ReportingInfo.IReportingUserFiles.CreateNew
        ' Unlike AddNew, this path explicitly marks the created object as new before returning it.
        Dim result As IBusinessObject = MyBase.BaseCreateNew()
        result.IsNewObjectFlag = True

        ' The result is returned through an implicit conversion from IBusinessObject, so the
        ' created object must implement IReportingUserFile or the return fails at run time.
        Return result
    End Function

    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.ReportingInfo.IReportingUserFile) Implements CALNENIX.API.ReportingInfo.IReportingUserFiles.Remove
        MyBase.Remove(Item)
    End Sub

#End Region

#Region "Schema"

	Protected Overrides Sub InitializeSchema()
		' The schema is named after the list interface's full name, which InitializeClass must
		' already have assigned.
		Dim mySchema As ISchema = New Schema
		mySchema.Name = _ListInterface.FullName
		mySchema.ItemCaption = "Reporting User File"
		mySchema.TableName = "TRS_USER_FILE"
		' The collection maps to a plain table, not a view or procedure.
		mySchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

		Dim applicationInfo As New StringValuePropertyInfo
		With applicationInfo
			.Name = "Application"
			.ColumnName = "APPLICATION"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Application"
			.Description = "This value property displays the application."
			.IsValueType = True
			.IsRequired = True
			' Application, OrganizationId, OrganizationUnitId, SetupCode and FileSeq take key
			' positions 1, 2, 3, 4 and 5, the same five values the keyed Fill filters on.
			.KeyPosition = 1
			.MaxLength = 120
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "APPLICATION_CODE_MEDIUM"
		End With
		CType(mySchema, IPropertyInfoList).Add(applicationInfo)

		Dim organizationIdInfo As New StringValuePropertyInfo
		With organizationIdInfo
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Organization"
			.Description = "This value property displays the organization ID."
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 2
			.MaxLength = 8
			' Organization ids are held to upper case, as are the unit id, the setup code and both
			' user id columns.
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "ORG"
		End With
		CType(mySchema, IPropertyInfoList).Add(organizationIdInfo)

		Dim organizationUnitIdInfo As New StringValuePropertyInfo
		With organizationUnitIdInfo
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Org Unit"
			.Description = "This value property displays the Org Unit ID."
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 3
			.MaxLength = 8
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "ORG"
		End With
		CType(mySchema, IPropertyInfoList).Add(organizationUnitIdInfo)

		Dim fileSeqInfo As New IntegerValuePropertyInfo
		With fileSeqInfo
			.Name = "FileSeq"
			.ColumnName = "FILE_SEQ"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "File Order"
			.Description = "This value property displays the file order."
			.IsValueType = True
			.IsRequired = True
			' FileSeq is the fifth key part even though it is declared before SetupCode; its
			' allowed range is -999 to 999.
			.KeyPosition = 5
			.MinValue = -999
			.MaxValue = 999
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "SUB_SEQUENCE"
		End With
		CType(mySchema, IPropertyInfoList).Add(fileSeqInfo)

		Dim fileNameInfo As New StringValuePropertyInfo
		With fileNameInfo
			.Name = "FileName"
			.ColumnName = "FILE_NAME"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "File Name"
			.Description = "This value property displays teh file name."
			.IsValueType = True
            ' FileName, FileLocation and PrinterName set no IsRequired, unlike the key columns
            ' above.
            .MaxLength = 40
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "FILE_NAME"
		End With
		CType(mySchema, IPropertyInfoList).Add(fileNameInfo)

		Dim fileLocationInfo As New StringValuePropertyInfo
		With fileLocationInfo
			.Name = "FileLocation"
			.ColumnName = "FILE_LOCATION"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Location"
			.Description = "This value properyt displays the file location."
			.IsValueType = True
			.MaxLength = 200
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "FILE_PATH"
		End With
		CType(mySchema, IPropertyInfoList).Add(fileLocationInfo)

		Dim printerNameInfo As New StringValuePropertyInfo
		With printerNameInfo
			.Name = "PrinterName"
			.ColumnName = "PRINTER_NAME"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Printer"
			.Description = "This value property displays the name of the printer where the report will be printed."
			.IsValueType = True
			.MaxLength = 30
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "TABLE_VIEW_NAME"
		End With
		CType(mySchema, IPropertyInfoList).Add(printerNameInfo)

		Dim printFlagInfo As New BooleanValuePropertyInfo
		With printFlagInfo
			.Name = "PrintFlag"
			.ColumnName = "PRINT_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Print"
			.Description = "This value property allows for the setting of the Print flag."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "YES_NO"
		End With
		CType(mySchema, IPropertyInfoList).Add(printFlagInfo)

		Dim copiesInfo As New IntegerValuePropertyInfo
		With copiesInfo
			.Name = "Copies"
			.ColumnName = "COPIES"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Copies"
			.Description = "This value property displays how many copies of the report will be made."
			.IsValueType = True
			' Copies is bounded to -99 through 99.
			.MinValue = -99
			.MaxValue = 99
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "numeric"
		End With
		CType(mySchema, IPropertyInfoList).Add(copiesInfo)

		Dim deleteFlagInfo As New BooleanValuePropertyInfo
		With deleteFlagInfo
			.Name = "DeleteFlag"
			.ColumnName = "DELETE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Delete"
			.Description = "This value property allows for the setting of the Delete flag."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "YES_NO"
		End With
		CType(mySchema, IPropertyInfoList).Add(deleteFlagInfo)

		Dim addedByInfo As New StringValuePropertyInfo
		With addedByInfo
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Added by"
			.Description = "This value property displays the name of the person who added the record."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "USER_ID"
		End With
		CType(mySchema, IPropertyInfoList).Add(addedByInfo)

		Dim addedOnInfo As New DateValuePropertyInfo
		With addedOnInfo
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Added on"
			.Description = "This value property displays the date the record was added."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "datetime"
		End With
		CType(mySchema, IPropertyInfoList).Add(addedOnInfo)

		Dim changedByInfo As New StringValuePropertyInfo
		With changedByInfo
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Modified by"
			.Description = "This value property displays the name of the person who last modified the record."
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "USER_ID"
		End With
		CType(mySchema, IPropertyInfoList).Add(changedByInfo)

		Dim changedOnInfo As New DateValuePropertyInfo
		With changedOnInfo
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Modified on"
			.Description = "This value property displays the date the record was last modified."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "datetime"
		End With
		CType(mySchema, IPropertyInfoList).Add(changedOnInfo)

		' The upper bound 999999999999 is beyond the Integer range, which is why this property
		' uses a long type and a Long value.
		Dim concurrencyIdInfo As New LongValuePropertyInfo
		With concurrencyIdInfo
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Concurrency ID"
			.Description = "This value property displays the concurrency ID."
			.IsValueType = True
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "CONCURRENCY_ID"
		End With
		CType(mySchema, IPropertyInfoList).Add(concurrencyIdInfo)

		Dim setupCodeInfo As New StringValuePropertyInfo
		With setupCodeInfo
			.Name = "SetupCode"
			.ColumnName = "SETUP_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Setup Code"
			.Description = "This value property displays the setup code."
			.IsValueType = True
			.IsRequired = True
			' SetupCode is required and read-only on update, so this key part can be set when a
			' record is created but not changed afterward.
			.IsReadOnly.OnUpdate = True
			.KeyPosition = 4
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "CODE_CODE"
		End With
		CType(mySchema, IPropertyInfoList).Add(setupCodeInfo)

		' Code properties store an AppCode rather than a plain value; the Subsystem and Type
		' parameters select which code list supplies allowed values.
		Dim fileTypeCodeInfo As New CodePropertyInfo()
		With fileTypeCodeInfo
			.Name = "FileTypeCode"
			.ColumnName = "FILE_TYPE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.CodeProperty
			.Type = GetType(AppCode)
			.Caption = "File Type"
			.Description = "File Type"
			' FileTypeCode is required, while PrintStyleCode below is optional.
			.IsRequired = True
			.AccessModifier = AccessModifiers.ReadOnly
			.Parameters.Add(New CodeParameter("Subsystem", "TRS", False))
			.Parameters.Add(New CodeParameter("Type", "FILE_TYPE", False))
		End With
		CType(mySchema, IPropertyInfoList).Add(fileTypeCodeInfo)

		Dim printStyleCodeInfo As New CodePropertyInfo()
		With printStyleCodeInfo
			.Name = "PrintStyleCode"
			.ColumnName = "PRINT_STYLE_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.CodeProperty
			.Type = GetType(AppCode)
			.Caption = "Print Style"
			.Description = "Print Style"
			.AccessModifier = AccessModifiers.ReadOnly
			.Parameters.Add(New CodeParameter("Subsystem", "TRS", False))
			.Parameters.Add(New CodeParameter("Type", "PRINT_STYLE", False))
		End With
		CType(mySchema, IPropertyInfoList).Add(printStyleCodeInfo)

		' Only this one schema is added to the collection's schemas.
		Schemas.Add(mySchema)
	End Sub

	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' Resolves the concrete item type from the item interface the same way InitializeClass
		' does, so the result follows the application's type mapping.
		Dim myType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingUserFile))
		' FlattenHierarchy lets a public static PropertyDescriptors method inherited from a base
		' class of the item type be found as well.
		Dim pi As Reflection.MethodInfo = myType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
		' When the item type has no such method, the descriptors come from TypeDescriptor for that
		' type.
		If pi Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(myType)
		' The static method is invoked with no target and no arguments, and its result is returned
		' as the descriptor collection.
		Return pi.Invoke(Nothing, Nothing)
	End Function
#End Region

End Class
End Namespace
