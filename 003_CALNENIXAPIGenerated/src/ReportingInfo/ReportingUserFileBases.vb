' A collection of records from table TRS_USER_FILE_BASE, each keyed by Application, SetupCode and
' FileSeq, with file, printer, copy-count, delete-flag, audit and concurrency columns.
' InitializeClass records the list and item interfaces and resolves their concrete types through
' [Global].App.GetAPITypeForInterface. InitializeSchema then reads _ListInterface to name a schema
' that maps each property to its column, so InitializeClass must run first. Fill narrows the
' shared Filter to one key and loads through the base Fill, while Add, AddNew, CreateNew and
' Remove pass typed items to the base collection. The shared PropertyDescriptors function takes
' its descriptors from the resolved item type.
Imports CALNENIX.API.Core

Namespace ReportingInfo
''' <summary>
''' ListBindable and Bindable let data-binding designers treat instances as bindable lists, and
''' Serializable pairs with the serialization constructor below.
''' </summary>
<Serializable(), _
    System.ComponentModel.ListBindable(True), _
    System.ComponentModel.Bindable(True), _
    System.ComponentModel.Description("A collection of ReportingUserFileBase objects.")> _
Public Class ReportingUserFileBases
    Inherits API.Core.BusinessObjectCollection
    Implements API.ReportingInfo.IReportingUserFileBases

#Region " Constructors "
    ''' <summary>
    ''' Initializes a new instance of the <see cref="ReportingUserFileBases" /> class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Initializes a new instance of the <see cref="ReportingUserFileBases" /> class.
    ''' </summary>
    ''' <param name="OrgId">The org id.</param>
    ''' <param name="OrgUnitId">The org unit id.</param>
    Public Sub New(OrgId As String, OrgUnitId As String)
        ' Passes the org and org unit ids to the base collection unchanged.
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' A name given here is non-empty, so InitializeClass keeps it instead of applying the default
    ''' collection name.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' Deserialization constructor; the Serializable attribute needs it to rebuild an instance from
    ''' SerializationInfo, and it defers all of that work to the base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region " Protected Methods "
    Protected Overrides Sub InitializeClass()
        ' Only an empty name is replaced, so a name set through a constructor survives
        ' initialization.
        If Me.Name.Length = 0 Then
            Me.Name = "ReportingUserFileBases"
        End If
        Me.CALNENIXNamespace = Enumerations.NamespaceEnum.ReportingInfo
        _ListInterface = GetType(API.ReportingInfo.IReportingUserFileBases)
        ' The concrete list and item types are looked up from their interfaces, not named
        ' directly, so these fields hold whatever types the application registers for the two
        ' interfaces.
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(API.ReportingInfo.IReportingUserFileBase)
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Browsable(False) and Hidden keep this indexer out of property grids and out of
    ''' designer-generated code.
    ''' </summary>
    <global.System.ComponentModel.Browsable(False), global.System.ComponentModel.DesignerSerializationVisibility(global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Item(nIndex As Integer) As API.ReportingInfo.IReportingUserFileBase Implements API.ReportingInfo.IReportingUserFileBases.Item
        Get
            ' An out-of-range index returns Nothing and does not throw; with three items, indexes
            ' 0 to 2 return items, while -1 or 3 return Nothing.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), API.ReportingInfo.IReportingUserFileBase)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Loads the rows that match one full key, one value for each of the three key columns in the
    ''' schema.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal Application As String, ByVal SetupCode As String, ByVal FileSeq As Integer) Implements API.ReportingInfo.IReportingUserFileBases.Fill
        ' Reset clears any criteria left from earlier calls, so only these three values reach the
        ' parameterless Fill below.
        Me.Filter.Reset()
        Me.Filter.Add("Application", Application)
        Me.Filter.Add("SetupCode", SetupCode)
        Me.Filter.Add("FileSeq", FileSeq)
        Me.Fill()
        ' EndCustomFillCode
    End Sub


    ''' <summary>
    ''' Adds the specified Item
    ''' </summary>
    ''' <param name="Item">The Item</param>
    ''' <returns>Index of Item</returns>
    ''' <remarks></remarks>
    Public Overloads Function Add(ByVal Item As API.ReportingInfo.IReportingUserFileBase) As Integer Implements API.ReportingInfo.IReportingUserFileBases.Add
        MyBase.Add(Item)
        ' The returned index is Count - 1, which is the new item's position when the base appends
        ' at the end; adding to a two-item collection returns 2.
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Add a new instance of Item to the collection.
    ''' Use this to create a new instance of a Item that will use the parent data context.
    ''' </summary>
    ''' <returns>new instance of Item object</returns>
    ''' <remarks></remarks>
    Public Overloads Function AddNew() As API.ReportingInfo.IReportingUserFileBase Implements API.ReportingInfo.IReportingUserFileBases.AddNew
        ' Creation and insertion are left entirely to the base, which is why this method does not
        ' set IsNewObjectFlag itself.
        Return MyBase.AddNew
    End Function

    ''' <summary>
    ''' Create a new instance of an object
    ''' Use this when you don't want the new instance to explicitly be added to the collection.
    ''' </summary>
    ''' <returns>New instance of the object</returns>
    ''' <remarks></remarks>
    Public Overloads Function CreateNew() As API.ReportingInfo.IReportingUserFileBase Implements API.ReportingInfo.IReportingUserFileBases.CreateNew
        ' The item comes from the base factory but is not placed in the collection.
        Dim oItem As IBusinessObject = MyBase.BaseCreateNew
        ' Marks the detached item as new, because it did not come from a load.
        oItem.IsNewObjectFlag = True
        Return oItem
    End Function

    ''' <summary>
    ''' Removes the specified Item
    ''' </summary>
    ''' <param name="Item">The Item</param>
    ''' <remarks></remarks>
    Public Overloads Sub Remove(ByVal Item As API.ReportingInfo.IReportingUserFileBase) Implements API.ReportingInfo.IReportingUserFileBases.Remove
        ' Removal is delegated as-is, and no check is made that the item belongs to this
        ' collection.
        MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds the single schema for this collection: the table name, and one property-info object
    ''' per column, each with its column name, type, caption, limits, key position and whether it is
    ''' required.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim Schema As ISchema
        Dim oPropInfo As Core.StringValuePropertyInfo
        Dim dtPropInfo As Core.DateValuePropertyInfo
        Dim updatedby As Core.StringValuePropertyInfo
        Dim updatedon As Core.DateValuePropertyInfo
        Dim concurrencyid As Core.LongValuePropertyInfo
        Dim inactiveflag As Core.BooleanValuePropertyInfo
        Dim fileseq As Core.IntegerValuePropertyInfo
        Dim InterfaceType As Type
        Dim prtstylecode As Core.CodePropertyInfo
        Dim prttypecode As Core.CodePropertyInfo
        Dim AppCodeInfo As Core.CodePropertyInfo
        Dim printername As Core.StringValuePropertyInfo
        Dim printflag As Core.BooleanValuePropertyInfo
        Dim copiesflag As Core.DecimalValuePropertyInfo
        Dim addedby As Core.StringValuePropertyInfo

        Schema = New Core.Schema
        ' Reads the interface set in InitializeClass; if that has not run, _ListInterface is
        ' Nothing and reading FullName throws.
        InterfaceType = Me._ListInterface
        Schema.Name = InterfaceType.FullName
        Schema.ItemCaption = "Reporting User File Base"
        Schema.TableName = "TRS_USER_FILE_BASE"
        Schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

        ' oPropInfo is reused for several string columns, which works because each New creates a
        ' separate object before the earlier one was already added to the schema.
        oPropInfo = New Core.StringValuePropertyInfo()
        With oPropInfo
            .Name = "Application"
            .ColumnName = "APPLICATION"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Application"
            .Description = "This value property displays the application."
            .IsValueType = True
            .IsRequired = True
            ' Application is part one of the three-part key; SetupCode is part two and FileSeq
            ' part three, the same columns Fill filters on.
            .KeyPosition = 1
            .MaxLength = 120
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "APPLICATION_CODE_MEDIUM"
        End With
        Schema.Add(oPropInfo)

        fileseq = New Core.IntegerValuePropertyInfo()
        With fileseq
            .Name = "FileSeq"
            .ColumnName = "FILE_SEQ"
            .Type = GetType(Integer)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "File Order"
            .Description = "This value property displays the file order."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 3
            ' FileSeq accepts -999 through 999 inclusive, so 1000 or -1000 falls outside the
            ' declared range.
            .MinValue = CType(-999, Integer)
            .MaxValue = CType(999, Integer)
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "SUB_SEQUENCE"
        End With
        Schema.Add(fileseq)

        oPropInfo = New Core.StringValuePropertyInfo()
        With oPropInfo
            .Name = "FileName"
            .ColumnName = "FILE_NAME"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "File Name"
            .Description = "This value property displays the file name."
            .IsValueType = True
            ' FileName is optional and limited to 40 characters; FileLocation below allows 200.
            .MaxLength = 40
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "FILE_NAME"
        End With
        Schema.Add(oPropInfo)

        oPropInfo = New Core.StringValuePropertyInfo()
        With oPropInfo
            .Name = "FileLocation"
            .ColumnName = "FILE_LOCATION"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Location"
            .Description = "This value property displays the file's location."
            .IsValueType = True
            .MaxLength = 200
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "FILE_PATH"
        End With
        Schema.Add(oPropInfo)

        printername = New Core.StringValuePropertyInfo()
        With printername
            .Name = "PrinterName"
            .ColumnName = "PRINTER_NAME"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Printer"
            .Description = "This value property displays the name of the printer the report will be printed on."
            .IsValueType = True
            ' PrinterName is optional and limited to 30 characters.
            .MaxLength = 30
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "TABLE_VIEW_NAME"
        End With
        Schema.Add(printername)

        printflag = New Core.BooleanValuePropertyInfo()
        With printflag
            .Name = "PrintFlag"
            .ColumnName = "PRINT_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Print"
            .Description = "This value property allows for the setting of the Print flag."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "YES_NO"
        End With
        Schema.Add(printflag)

        ' The variable copiesflag holds the Copies property, a decimal and not a flag, bounded to
        ' -99.999 through 99.999; 100 is out of range, while 2.5 is a valid decimal value.
        copiesflag = New Core.DecimalValuePropertyInfo()
        With copiesflag
            .Name = "Copies"
            .ColumnName = "COPIES"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Copies"
            .Description = "This value property displays the number of copies to be made."
            .IsValueType = True
            .MinValue = -99.999D
            .MaxValue = 99.999D
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "numeric"
        End With
        Schema.Add(copiesflag)

        ' The variable inactiveflag defines the DeleteFlag property on column DELETE_FLAG.
        inactiveflag = New Core.BooleanValuePropertyInfo()
        With inactiveflag
            .Name = "DeleteFlag"
            .ColumnName = "DELETE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Delete"
            .Description = "This value property allows for the setting of the Delete flag."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "YES_NO"
        End With
        Schema.Add(inactiveflag)

        ' AddedBy maps to ADDOPER, is required, holds at most 20 characters and is set to upper
        ' case by its capitalization rule.
        addedby = New Core.StringValuePropertyInfo()
        With addedby
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "USER_ID"
        End With
        Schema.Add(addedby)

        ' AddedOn, ChangedOn and the ChangedBy user column below are optional, unlike AddedBy.
        dtPropInfo = New Core.DateValuePropertyInfo()
        With dtPropInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "datetime"
        End With
        Schema.Add(dtPropInfo)

        updatedby = New Core.StringValuePropertyInfo()
        With updatedby
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "USER_ID"
        End With
        Schema.Add(updatedby)

        updatedon = New Core.DateValuePropertyInfo()
        With updatedon
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was modified."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "datetime"
        End With
        Schema.Add(updatedon)

        ' ConcurrencyId is a 64-bit value bounded from 0 to 999999999999, twelve nines, which fits
        ' well inside Int64.
        concurrencyid = New Core.LongValuePropertyInfo()
        With concurrencyid
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Int64)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "CONCURRENCY_ID"
        End With
        Schema.Add(concurrencyid)

        ' Code properties hold AppCode values. The Subsystem and Type parameters pick the code
        ' list, here TRS with type SETUP, and FILE_TYPE and PRINT_STYLE below.
        AppCodeInfo = New Core.CodePropertyInfo
        With AppCodeInfo
            .Name = "SetupCode"
            .ColumnName = "SETUP_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Setup Code"
            .Description = "Setup Code"
            .KeyPosition = 2
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Private
            .Parameters.Add(New CodeParameter("Subsystem", "TRS", False))
            .Parameters.Add(New CodeParameter("Type", "SETUP", False))
        End With
        Schema.Add(AppCodeInfo)

        ' FileTypeCode is required but is not part of the key.
        prttypecode = New Core.CodePropertyInfo
        With prttypecode
            .Name = "FileTypeCode"
            .ColumnName = "FILE_TYPE_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "File Type"
            .Description = "File Type"
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Private
            .Parameters.Add(New CodeParameter("Subsystem", "TRS", False))
            .Parameters.Add(New CodeParameter("Type", "FILE_TYPE", False))
        End With
        Schema.Add(prttypecode)

        ' PrintStyleCode is the only code property that is neither required nor part of the key.
        prtstylecode = New Core.CodePropertyInfo
        With prtstylecode
            .Name = "PrintStyleCode"
            .ColumnName = "PRINT_STYLE_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Print Style"
            .Description = "Print Style"
            .AccessModifier = Enumerations.AccessModifiers.Private
            .Parameters.Add(New CodeParameter("Subsystem", "TRS", False))
            .Parameters.Add(New CodeParameter("Type", "PRINT_STYLE", False))
        End With
        Schema.Add(prtstylecode)

        ' The schema becomes visible to the collection only once it is added here, after all its
        ' properties are in place.
        Me.Schemas.Add(Schema)
    End Sub

#End Region

#Region " Shared Methods "

    ''' <summary>
    ''' Returns the item type's own descriptors when that type supplies them, and otherwise falls
    ''' back to plain reflection, so binding tools can get item columns without an instance.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim oType As Type
        Dim method As System.Reflection.MethodInfo

        oType = [Global].App.GetAPITypeForInterface(GetType(API.ReportingInfo.IReportingUserFileBase))
        ' FlattenHierarchy lets the lookup find a public static PropertyDescriptors method
        ' declared on a base class of the item type as well as on the type itself.
        method = oType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If method Is Nothing Then
            ' When no such method exists, descriptors come from TypeDescriptor over the resolved
            ' concrete item type.
            Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
        Else
            ' Invoke runs the method as static (no target) with no arguments and casts the result
            ' to a PropertyDescriptorCollection.
            Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

#End Region

End Class
End Namespace
