' Holds a typed, bindable collection of abstract submission file records on top of
' BusinessObjectCollection. InitializeClass names the collection and resolves the concrete list
' and item classes from their interfaces through App. InitializeSchema then maps each item
' property to a column of the ABS_SUBMISSION_FILE table, plus a parent link and two properties
' with no column. The typed Item, Add, AddNew, CreateNew and Remove members cast between
' IAbstractSubmissionFile and IBusinessObject and hand the work to the base class. Fill(Long)
' replaces the base Filter with a single id criterion before loading.
Option Strict On
Option Explicit On

Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports [Global]

Namespace AbstractInfo

    ''' <summary>
    ''' Serializable pairs with the SerializationInfo constructor below so the collection can go
    ''' through runtime serialization, and the Bindable and ListBindable attributes mark it as a
    ''' list that data-binding controls may use.
    ''' </summary>
    <System.Serializable(),
      System.ComponentModel.Bindable(True),
      System.ComponentModel.ListBindable(True),
      System.ComponentModel.Description("A collection of Abstract Submission File objects")>
    Public Class AbstractSubmissionFiles
        Inherits BusinessObjectCollection
        Implements IAbstractSubmissionFiles

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit ids to the base class, which keeps them
        ''' for the collection.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates a named collection under a parent business object; a non-empty name given here
        ''' is kept by InitializeClass.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor required by the ISerializable pattern; all state is restored
        ''' by the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Object Initialization and Property Metadata"

        Protected Overrides Sub InitializeClass()

            ' Sets the default name only when the current name is empty, so a name passed to the
            ' constructor is not overwritten.
            If Me.Name.Length = 0 Then _
                Me.Name = "AbstractSubmissionFiles"

            Me.CALNENIXNamespace = NamespaceEnum.AbstractInfo
            ' The list and item classes are looked up from their interfaces at run time, so the
            ' collection builds whichever concrete class App maps to IAbstractSubmissionFile
            ' rather than a fixed type.
            _ListInterface = GetType(IAbstractSubmissionFiles)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IAbstractSubmissionFile)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#Region " Collection Methods "

        ''' <summary>
        ''' Typed indexer that shadows the base one; an index outside 0 to Count - 1 returns Nothing
        ''' instead of throwing, so on an empty collection Item(0) is Nothing and callers must check
        ''' for it.
        ''' </summary>
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IAbstractSubmissionFile Implements IAbstractSubmissionFiles.Item
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), IAbstractSubmissionFile)
                End If

                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Reset runs first so criteria left from an earlier fill are not combined with the id. The
        ''' id is sent as text, so 42 becomes "42". The parameterless Fill then loads using this
        ''' filter, which stays set afterwards.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal AbstractSubmissionFileId As Long) Implements IAbstractSubmissionFiles.Fill

            Me.Filter.Reset()
            Me.Filter.Add("AbstractSubmissionFileId", CStr(AbstractSubmissionFileId))

            Me.Fill()
        End Sub

        ''' <summary>
        ''' Returns Count - 1 as the new item's index, which is correct while the base Add appends
        ''' at the end; with two items already present the result is 2.
        ''' </summary>
        Public Shadows Function Add(ByVal Item As IAbstractSubmissionFile) As Integer Implements IAbstractSubmissionFiles.Add

            MyBase.Add(CType(Item, IBusinessObject))

            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' The base AddNew result is cast with DirectCast, so an object that does not implement
        ''' IAbstractSubmissionFile raises InvalidCastException here instead of yielding Nothing.
        ''' </summary>
        Public Shadows Function AddNew() As IAbstractSubmissionFile Implements IAbstractSubmissionFiles.AddNew

            Return DirectCast(MyBase.AddNew(), IAbstractSubmissionFile)
        End Function

        ''' <summary>
        ''' Builds an item through the base factory and sets IsNewObjectFlag before returning it
        ''' typed, so the object is flagged as new.
        ''' </summary>
        Public Shadows Function CreateNew() As IAbstractSubmissionFile Implements IAbstractSubmissionFiles.CreateNew

            Dim oBusinessObject As IBusinessObject = MyBase.BaseCreateNew()

            oBusinessObject.IsNewObjectFlag = True

            Return DirectCast(oBusinessObject, IAbstractSubmissionFile)

        End Function

        ''' <summary>
        ''' Typed removal that widens the item to IBusinessObject and leaves the removal itself to
        ''' the base class.
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As IAbstractSubmissionFile) Implements IAbstractSubmissionFiles.Remove
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

#End Region

#Region " DataPortal Factory Interface "

#Region " Schema Definition "

        ''' <summary>
        ''' Builds one schema describing every item property, in the order added below, and
        ''' registers it in Schemas at the end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim oSchema As ISchema

            Dim oLValProp As LongValuePropertyInfo
            Dim oDValProp As DateValuePropertyInfo
            Dim oSValProp As StringValuePropertyInfo
            Dim oBooleanValueProperty As BooleanValuePropertyInfo

            Dim oListProp As ListPropertyInfo
            Dim oCodeProp As CodePropertyInfo

            oSchema = New Schema

            ' The schema is named after the list interface, so _ListInterface must already be set
            ' by InitializeClass; if it is Nothing, this line throws.
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Abstract Submission File"
            oSchema.TableName = "ABS_SUBMISSION_FILE"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' Primary key: it is auto-numbered with the number generated up front, sits at key
            ' position 1, and is read-only on update, so an id cannot change once assigned.
            oLValProp = New LongValuePropertyInfo
            With oLValProp
                .Name = "AbstractSubmissionFileId"
                .ColumnName = "ABS_SUBMISSION_FILE_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Abstract Submission File Id"
                .Description = "This value property displays the system generated, unique Abstract Submission File ID."
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oLValProp)

            ' Foreign key to the parent submission. The relationship in AbstractSubmissionInfo
            ' joins on it, and it is read-only on both insert and update.
            oLValProp = New LongValuePropertyInfo
            With oLValProp
                .Name = "AbstractSubmissionId"
                .ColumnName = "ABS_SUBMISSION_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Abstract Submission Id"
                .Description = "This value property displays the Abstract Submission Id of the submission to which the file is being added."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oLValProp)


            ' Optional free-text description limited to 255 characters; it is one of the few
            ' columns not marked required.
            oSValProp = New StringValuePropertyInfo
            With oSValProp
                .Name = "Description"
                .ColumnName = "DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Description"
                .Description = "This value property displays a description of the file being uploaded for the submission."
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "LONG_DESCRIPTION"
            End With
            oSchema.Add(oSValProp)

            ' Required file name, capped at 200 characters.
            oSValProp = New StringValuePropertyInfo
            With oSValProp
                .Name = "FileName"
                .ColumnName = "FILE_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "File Name"
                .Description = "This value property displays the file name of the file being uploaded for the submission."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 200
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "FILE_PATH"
            End With
            oSchema.Add(oSValProp)

            ' Size in whole megabytes, defaulting to 0. Its range starts at 0, and no rounding or
            ' limit check beyond MinValue and MaxValue is applied in this file.
            oLValProp = New LongValuePropertyInfo
            With oLValProp
                .Name = "FileSizeMB"
                .ColumnName = "FILE_SIZE_MB"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "File Size MB"
                .Description = "This value property identifies the size of the file in megabytes.  Anything less than 1 MB is recorded as 1 MB.  The file size cannot be greater than the max file size defined for the call submission type."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 9999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "QUANTITY"
            End With
            oSchema.Add(oLValProp)

            ' The default is App.ServerDateTime.Date, read once when the schema is built. It keeps
            ' only the date part, so a server time of 14:30 gives midnight of that day. The
            ' property is read-only on insert and update.
            oDValProp = New DateValuePropertyInfo
            With oDValProp
                .Name = "UploadDate"
                .ColumnName = "UPLOAD_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Upload Date"
                .Description = "This value property identifies the date the file was uploaded.  If the file is updated with a new version, the system resets this date to reflect the last upload date."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .DefaultValue = App.ServerDateTime.Date
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDValProp)

            ' Creation audit date, required, mapped to ADDDATE.
            oDValProp = New DateValuePropertyInfo
            With oDValProp
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added On"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDValProp)

            ' Creating user id, at most 20 characters, with the Upper capitalization rule applied.
            oSValProp = New StringValuePropertyInfo
            With oSValProp
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added By"
                .Description = "This value property displays the user ID of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oSValProp)

            ' Last-change date, optional because a record that was never modified has none.
            oDValProp = New DateValuePropertyInfo
            With oDValProp
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDValProp)

            ' Last-changing user id, also upper-cased and capped at 20 characters, and optional
            ' like ChangedOn.
            oSValProp = New StringValuePropertyInfo
            With oSValProp
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Changed By"
                .Description = "This value property displays the user ID of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oSValProp)

            ' Required concurrency counter in the CONCURRENCY_ID column, bounded like the id
            ' columns.
            oLValProp = New LongValuePropertyInfo
            With oLValProp
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(oLValProp)


            ' Required code property typed as AppCode. The two parameters narrow the code lookup
            ' to the FILE_TYPE codes of the ABS subsystem.
            oCodeProp = New CodePropertyInfo
            With oCodeProp
                .Name = "FileTypeCode"
                .ColumnName = "FILE_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "File Type Code"
                .Description = "This value property identifies the application used to create the file or the type of file based on the fileï¿½s extension.  "
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public

                .Parameters.Add(New CodeParameter("Type", "FILE_TYPE", False))

                .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))

            End With
            oSchema.Add(oCodeProp)

            ' Link from each file to its parent submission. MinOccurs 0 and MaxOccurs 1 allow none
            ' or exactly one parent, matched on AbstractSubmissionId on both sides, and the
            ' compositional type marks the file as part of the submission.
            oListProp = New ListPropertyInfo
            With oListProp
                .Name = "AbstractSubmissionInfo"
                .Type = GetType(IAbstractSubmission)
                .PropertyType = PropertyTypeEnum.ParentListProperty
                .Caption = ""
                .Description = "This list property displays information about the submission."
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(IAbstractSubmissions)
                    .MinOccurs = 0
                    .MaxOccurs = 1
                    .Add(New RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId", True, ValuePropogationFlags.None))
                    .RelationshipType = RelationshipTypeEnum.Compositional
                End With
                .AccessModifier = AccessModifiers.Public
            End With
            oSchema.Add(oListProp)

            ' No ColumnName is set here or on IsFileUploadRequired, so these two properties are
            ' not mapped to table columns; their descriptions call them transient.
            oSValProp = New StringValuePropertyInfo
            With oSValProp
                .Name = "FilePath"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "File Path"
                .Description = "This transient property displays the file path of the uploaded file."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            oSchema.Add(oSValProp)

            oBooleanValueProperty = New BooleanValuePropertyInfo
            With oBooleanValueProperty
                .Name = "IsFileUploadRequired"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Is File Upload Required"
                .Description = "This transient property determines whether a file is required to be uploaded with a submission."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            oSchema.Add(oBooleanValueProperty)


            ' Nothing is registered until every property has been added, so the schema is added in
            ' full.
            Me.Schemas.Add(oSchema)
        End Sub


#End Region


#Region "Property Descriptor"
        ''' <summary>
        ''' Lets binding code get the item's property list without an instance. It resolves the item
        ''' class, looks for a public shared PropertyDescriptors method including inherited ones,
        ''' and invokes it with no arguments. When no such method exists, it falls back to
        ''' TypeDescriptor.GetProperties on the class.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim itemImplType As Type = App.GetAPITypeForInterface(GetType(IAbstractSubmissionFile))
            Dim propMethodInfo As Reflection.MethodInfo = itemImplType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If propMethodInfo Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(itemImplType)
            Else
                Return CType(propMethodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

            End If
        End Function

#End Region 'Property descriptor

#End Region

    End Class

End Namespace
