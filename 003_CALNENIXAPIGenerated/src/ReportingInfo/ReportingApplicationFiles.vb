' Collection of ReportingApplicationFile objects that describes their database mapping and
' resolves the concrete list and item types at runtime. InitializeClass sets the interfaces and
' resolved types; InitializeSchema then builds a schema named after the list interface. That
' schema maps each item property to a column of TRS_APPL_FILE, fixes the two-part key Application
' plus FileSeq, and defines the code lists and the link to the owning reporting application.
' Fill(Application, FileSeq) loads rows by that key through the inherited filter. The typed Item,
' Add, AddNew, CreateNew and Remove members wrap the base collection, and PropertyDescriptors
' hands off to the item type's own shared method.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace ReportingInfo

    <Serializable()>
    <System.ComponentModel.Bindable(True)>
    <System.ComponentModel.ListBindable(True)>
    <System.ComponentModel.Description("A collection of ReportingApplicationFile objects.")>
    Public Class ReportingApplicationFiles
        Inherits BusinessObjectCollection
        Implements API.ReportingInfo.IReportingApplicationFiles

#Region "ReportingApplicationFiles Factory Methods"
        Sub New()
            MyBase.New()
        End Sub

        Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor matching the Serializable attribute; the stored state goes
        ''' straight to BusinessObjectCollection.
        ''' </summary>
        Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Initialize the schema and collection class properties
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Keeps a name that a constructor already supplied, such as the Name passed with a
            ' parent object, and uses the default only when the name is still empty.
            If Name.Length = 0 Then Name = "ReportingApplicationFiles"
            CALNENIXNamespace = NamespaceEnum.ReportingInfo
            _ListInterface = GetType(API.ReportingInfo.IReportingApplicationFiles)
            ' The list and item types come from App.GetAPITypeForInterface, so a type registered
            ' for the interface replaces these classes at runtime. InitializeSchema reads
            ' _ListInterface, so it depends on this having run first.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(API.ReportingInfo.IReportingApplicationFile)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub
#End Region

#Region "ReportingApplicationFiles Object Access"
        Public ReadOnly Property Item(nIndex As Integer) As API.ReportingInfo.IReportingApplicationFile _
        Implements API.ReportingInfo.IReportingApplicationFiles.Item
            Get
                ' Out-of-range indexes return Nothing without throwing; for example, with three
                ' items, indexes 0 to 2 return an item, while -1 and 3 both return Nothing.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return Me(nIndex)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Retrieves the specified ReportingApplicationFile object and adds it to the collection.
        ''' </summary>
        Public Overridable Overloads Sub Fill(Application As String, FileSeq As Integer) _
        Implements API.ReportingInfo.IReportingApplicationFiles.Fill
            ' Clears any earlier criteria so that only the two key parts below limit the load.
            Filter.Reset()
            Filter.Add("Application", Application)
            Filter.Add("FileSeq", FileSeq)
            ' Runs the inherited parameterless Fill, which applies the filter just built; with
            ' Application as key part 1 and FileSeq as key part 2, at most one row is expected.
            Fill()
        End Sub

        ''' <summary>
        ''' Add the input ReportingApplicationFile object to this collection
        ''' </summary>
        ''' <returns>Index of the item inside the collection</returns>
        Public Function Add(Item As API.ReportingInfo.IReportingApplicationFile) As Integer _
        Implements API.ReportingInfo.IReportingApplicationFiles.Add
            MyBase.Add(Item)
            ' Count - 1 is the new item's index only when MyBase.Add appends at the end; for
            ' example, adding to an empty collection returns 0.
            Return Count - 1
        End Function

        Public Shadows Function AddNew() As API.ReportingInfo.IReportingApplicationFile _
        Implements API.ReportingInfo.IReportingApplicationFiles.AddNew
            ' Shadows the base AddNew only to return the item interface type; the work is done by
            ' the base method.
            Return MyBase.AddNew()
        End Function
#End Region

#Region "Create Methods"
        ''' <summary>
        ''' Creates and returns a new ReportingApplicationFile object.
        ''' </summary>
        Public Function CreateNew() As API.ReportingInfo.IReportingApplicationFile _
        Implements API.ReportingInfo.IReportingApplicationFiles.CreateNew
            Dim ReturnObject As IBusinessObject = BaseCreateNew()
            ' Marks the object as new so it is treated as a new record and not as one that was
            ' loaded.
            ReturnObject.IsNewObjectFlag = True
            Return ReturnObject
        End Function

        ''' <summary>
        ''' Remove the input ReportingApplicationFile object from the collection
        ''' </summary>
        Public Overloads Sub Remove(Item As API.ReportingInfo.IReportingApplicationFile) _
        Implements API.ReportingInfo.IReportingApplicationFiles.Remove
            MyBase.Remove(Item)
        End Sub
#End Region

#Region "Schema Methods"
        Protected Overrides Sub InitializeSchema()
            Dim NewSchema As ISchema = New Schema()
            With NewSchema
                .Name = _ListInterface.FullName
                .ItemCaption = "Reporting Application File"
                ' Every DataProperty below gets its ColumnName in this table; ApplicationInfo has
                ' no column because it is a relationship and not stored data.
                .TableName = "TRS_APPL_FILE"
                .DatabaseObjectType = DatabaseObjectTypeEnum.Table

                Dim _Application As New StringValuePropertyInfo()
                With _Application
                    .Name = "Application"
                    .ColumnName = "APPLICATION"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Application"
                    .Description = "This value property displays the application."
                    .IsValueType = True
                    .IsRequired = True
                    ' KeyPosition 1 and 2 on Application and FileSeq form the composite key that
                    ' Fill(Application, FileSeq) filters on.
                    .KeyPosition = 1
                    .MaxLength = 120
                    .AccessModifier = AccessModifiers.ReadWrite
                    .TypeRef = "APPLICATION_CODE_MEDIUM"
                    .IsAvailableforAdvancedSearch = True
                End With
                .Add(_Application)

                Dim _FileSeq As New IntegerValuePropertyInfo()
                With _FileSeq
                    .Name = "FileSeq"
                    .ColumnName = "FILE_SEQ"
                    .Type = GetType(Integer)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "File Order"
                    .Description = "This value property displays the file sequence."
                    .IsValueType = True
                    .IsRequired = True
                    .KeyPosition = 2
                    ' FileSeq is limited to -999 through 999, so negative sequence values are
                    ' within range.
                    .MinValue = -999
                    .MaxValue = 999
                    .AccessModifier = AccessModifiers.ReadWrite
                    .TypeRef = "SUB_SEQUENCE"
                End With
                .Add(_FileSeq)

                Dim _FileName As New StringValuePropertyInfo()
                With _FileName
                    .Name = "FileName"
                    .ColumnName = "FILE_NAME"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "File Name"
                    .Description = "This value property displays the file name."
                    .IsValueType = True
                    ' FileName is limited to 40 characters and has no IsRequired flag, unlike
                    ' Application, whose limit is 120.
                    .MaxLength = 40
                    .AccessModifier = AccessModifiers.ReadWrite
                    .TypeRef = "FILE_NAME"
                End With
                .Add(_FileName)

                Dim _AddedBy As New StringValuePropertyInfo()
                With _AddedBy
                    .Name = "AddedBy"
                    .ColumnName = "ADDOPER"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Added by"
                    .Description = "This value property displays the name of the person who added the record."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 20
                    ' Both user columns use the InitialCapital rule; only AddedBy is required.
                    .Capitalization = CapitalizationRuleEnum.InitialCapital
                    .AccessModifier = AccessModifiers.ReadWrite
                    .TypeRef = "USER_ID"
                End With
                .Add(_AddedBy)

                Dim _AddedOn As New DateValuePropertyInfo()
                With _AddedOn
                    .Name = "AddedOn"
                    .ColumnName = "ADDDATE"
                    .Type = GetType(DateTime)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Added on"
                    .Description = "This value property displays the date the record was added."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ReadWrite
                    .TypeRef = "datetime"
                End With
                .Add(_AddedOn)

                Dim _ChangedBy As New StringValuePropertyInfo()
                With _ChangedBy
                    .Name = "ChangedBy"
                    .ColumnName = "MODOPER"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Modified by"
                    .Description = "This value property displays the name of the person who last modified the record."
                    .IsValueType = True
                    .MaxLength = 20
                    .Capitalization = CapitalizationRuleEnum.InitialCapital
                    .AccessModifier = AccessModifiers.ReadWrite
                    .TypeRef = "USER_ID"
                End With
                .Add(_ChangedBy)

                Dim _ChangedOn As New DateValuePropertyInfo()
                With _ChangedOn
                    .Name = "ChangedOn"
                    .ColumnName = "MODDATE"
                    .Type = GetType(DateTime)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Modified on"
                    .Description = "This value property displays the date the record was last modified."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ReadWrite
                    .TypeRef = "datetime"
                End With
                .Add(_ChangedOn)

                Dim _ConcurrencyId As New LongValuePropertyInfo()
                With _ConcurrencyId
                    .Name = "ConcurrencyId"
                    .ColumnName = "CONCURRENCY_ID"
                    .Type = GetType(Long)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Concurrency ID"
                    .Description = "This value property displays the concurrency ID."
                    .IsValueType = True
                    .MinValue = 0
                    ' The upper bound of 999999999999 is larger than Integer can hold, which is
                    ' why this property is declared as Long.
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.ReadWrite
                    .TypeRef = "CONCURRENCY_ID"
                End With
                .Add(_ConcurrencyId)

                Dim _FileTypeCode As New CodePropertyInfo()
                With _FileTypeCode
                    .Name = "FileTypeCode"
                    .ColumnName = "FILE_TYPE_CODE"
                    .IsValueType = True
                    ' Code properties are typed as AppCode and use their Parameters to pick the
                    ' list; FileTypeCode is required, while PrintStyleCode is optional.
                    .PropertyType = PropertyTypeEnum.CodeProperty
                    .Type = GetType(AppCode)
                    .Caption = "File Type"
                    .Description = "File Type"
                    .IsRequired = True
                    .AccessModifier = AccessModifiers.ReadWrite
                    ' The Subsystem and Type pair chooses the code list, here TRS / FILE_TYPE;
                    ' PrintStyleCode uses TRS / PRINT_STYLE. Both are added with the False flag.
                    .Parameters.Add(New CodeParameter("Subsystem", "TRS", False))
                    .Parameters.Add(New CodeParameter("Type", "FILE_TYPE", False))
                End With
                .Add(_FileTypeCode)

                Dim _PrintStyleCode As New CodePropertyInfo()
                With _PrintStyleCode
                    .Name = "PrintStyleCode"
                    .ColumnName = "PRINT_STYLE_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.CodeProperty
                    .Type = GetType(AppCode)
                    .Caption = "Print Style"
                    .Description = "Print Style"
                    .AccessModifier = AccessModifiers.ReadWrite
                    .Parameters.Add(New CodeParameter("Subsystem", "TRS", False))
                    .Parameters.Add(New CodeParameter("Type", "PRINT_STYLE", False))
                End With
                .Add(_PrintStyleCode)

                Dim _ApplicationInfo As New ListPropertyInfo
                With _ApplicationInfo
                    .Name = "ApplicationInfo"
                    .Type = GetType(API.ReportingInfo.IReportingApplication)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "ApplicationInfo"
                    .Description = ""
                    .IsValueType = False
                    ' Points to the IReportingApplications collection, with MinOccurs 0 and
                    ' MaxOccurs 1, so a file has no linked application or exactly one.
                    .Relationship.TargetCollectionInterface = GetType(API.ReportingInfo.IReportingApplications)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    ' Pairs this item's Application with the target's Application, with no value
                    ' propagation between the two objects.
                    .Relationship.Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.None))
                    .Relationship.RelationshipType = RelationshipTypeEnum.Normal
                    .AccessModifier = AccessModifiers.ReadWrite
                End With
                .Add(_ApplicationInfo)

            End With
            ' The schema is registered only after all property definitions have been added to it.
            Schemas.Add(NewSchema)
        End Sub
#End Region

#Region "QuickSort Methods"
        ''' <summary>
        ''' Helper function to establish the order the object properties will be sorted (if SortProperties collection is empty)
        ''' and return a collection of PropertyDescriptor objects for the public properties for this ReportingApplicationFile object.
        ''' </summary>
        ''' <returns>PropertyDescriptorCollection</returns>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim objType As Type
            Dim pInfo As System.Reflection.MethodInfo

            objType = App.GetAPITypeForInterface(GetType(API.ReportingInfo.IReportingApplicationFile))
            ' FlattenHierarchy together with Public and Static also finds a shared
            ' PropertyDescriptors that the item type inherits, such as the one in
            ' ReportingApplicationFile.
            pInfo = objType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static)
            If pInfo Is Nothing Then
                ' If the item type has no such method, every property from the standard
                ' TypeDescriptor is returned, with no Bindable filter and no fixed order.
                Return System.ComponentModel.TypeDescriptor.GetProperties(objType)
            End If
            ' Invokes the shared method with no instance and no arguments, so the result has the
            ' filtering and ordering that the item type defines.
            Return pInfo.Invoke(Nothing, Nothing)

        End Function
#End Region

    End Class

End Namespace
