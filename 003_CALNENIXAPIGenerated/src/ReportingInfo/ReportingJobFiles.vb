' Provides the typed collection of reporting job file records, mapping each item to a row of the
' TRS_JOB_FILE table. InitializeClass fixes the collection name and namespace, and resolves the
' concrete list and item types from their interfaces. InitializeSchema then describes each column
' with its caption, limits and key role. Item, Add, AddNew, CreateNew and Remove cast between the
' item interface and the base business object. Fill narrows loading to one file of one job by
' rebuilding the shared Filter before the base Fill runs.
Imports System.ComponentModel

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ReportingInfo

    <Serializable()> _
    <Description("A collection of ReportingJobFile objects.")> _
   <ListBindable(True)> _
   <Bindable(True)> _
   Public Class ReportingJobFiles
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.ReportingInfo.IReportingJobFiles

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        'Class definition that represents this collection object
        Protected Overloads Overrides Sub InitializeClass()

            ' A name already given through a constructor is kept, and only an empty name gets the
            ' default.
            If Name.Length = 0 Then
                Name = "ReportingJobFiles"
            End If

            CALNENIXNamespace = NamespaceEnum.ReportingInfo

            'List Info
            _ListInterface = GetType(CALNENIX.API.ReportingInfo.IReportingJobFiles)
            ' The concrete types are looked up from the interfaces at run time, so the list and
            ' item classes come from the application's mapping rather than from fixed references.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            'Item Info
            _ItemInterface = GetType(CALNENIX.API.ReportingInfo.IReportingJobFile)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingJobFile Implements CALNENIX.API.ReportingInfo.IReportingJobFiles.Item
            Get
                'Validate array boundaries
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.ReportingInfo.IReportingJobFile)
                End If
                ' Reached for any index below 0 or at or beyond Items.Count, such as index 3 in a
                ' three-item list, so callers get Nothing instead of an exception and must test
                ' the result.
                Return Nothing
            End Get
        End Property

        Public Overridable Overloads Sub Fill(ByVal FileSeq As Integer, ByVal ReportingJobId As Long)

            ' Clearing the filter first stops criteria from an earlier Fill from being combined
            ' with this key.
            Filter.Reset()
            ' Both key values are passed as strings, so Fill(2, 1500) filters FileSeq on "2" and
            ' ReportingJobId on "1500", matching the two key positions in the schema.
            Filter.Add("FileSeq", CType(FileSeq, String))

            Filter.Add("ReportingJobId", CType(ReportingJobId, String))

            ' The parameterless Fill then loads using the filter just built.
            Me.Fill()

        End Sub

        Public Function Add(ByVal Item As CALNENIX.API.ReportingInfo.IReportingJobFile) As Integer Implements CALNENIX.API.ReportingInfo.IReportingJobFiles.Add
            MyBase.Add(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))

            ' Count - 1 is the last index, where the new item sits when the base Add appends; with
            ' two items already present, this returns 2.
            Return Count - 1

        End Function

        Public Shadows Function AddNew() As CALNENIX.API.ReportingInfo.IReportingJobFile Implements CALNENIX.API.ReportingInfo.IReportingJobFiles.AddNew
            ' Shadows hides the base AddNew for callers using this type, returning the item
            ' interface instead of the base object.
            Return DirectCast(MyBase.AddNew, CALNENIX.API.ReportingInfo.IReportingJobFile)
        End Function

        Public Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingJobFile Implements CALNENIX.API.ReportingInfo.IReportingJobFiles.CreateNew

            Dim obj As IBusinessObject

            obj = MyBase.BaseCreateNew
            ' CreateNew sets this flag itself, whereas AddNew returns whatever the base produces
            ' without changing it.
            obj.IsNewObjectFlag = True
            Return CType(obj, CALNENIX.API.ReportingInfo.IReportingJobFile)

        End Function

        Public Sub Remove(ByVal Item As CALNENIX.API.ReportingInfo.IReportingJobFile) Implements CALNENIX.API.ReportingInfo.IReportingJobFiles.Remove

            MyBase.Remove(DirectCast(Item, IBusinessObject))

        End Sub

        Protected Overrides Sub InitializeSchema()
            Dim schema As ISchema
            Dim prp As StringValuePropertyInfo
            Dim prpD As DateValuePropertyInfo
            Dim prpINT As IntegerValuePropertyInfo
            Dim prpB As BooleanValuePropertyInfo
            Dim prpC As CodePropertyInfo
            Dim prpL As LongValuePropertyInfo

            ' The schema ties each property name to a column of TRS_JOB_FILE and is registered
            ' only at the end, after every property has been added.
            schema = New Schema
            schema.Name = _ListInterface.FullName
            schema.ItemCaption = "Reporting Job File"
            schema.TableName = "TRS_JOB_FILE"
            schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            'File Sequence
            prpINT = New IntegerValuePropertyInfo
            ' FileSeq is the first part of the composite key and is required, with a range of -999
            ' to 999.
            With prpINT
                .Name = "FileSeq"
                .ColumnName = "FILE_SEQ"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "File Order"
                .Description = "This value property displays the file order."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.AllAllow
                .TypeRef = "SUB_SEQUENCE"
            End With
            schema.Add(prpINT)

            'ReportingJobId
            prpL = New LongValuePropertyInfo
            ' ReportingJobId is the second key part, and its maximum of 999999999999 lies beyond
            ' the Int32 range, which the Int64 Type declared here can hold.
            With prpL
                .Name = "ReportingJobId"
                .ColumnName = "TRS_JOB_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Job"
                .Description = "This value property displays the reporting job Id."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.AllAllow
                .TypeRef = "NUMERIC_ID"
            End With
            schema.Add(prpL)

            'File Name
            prp = New StringValuePropertyInfo
            ' A fresh StringValuePropertyInfo is created for each string property, so reusing the
            ' variable never alters one already added.
            With prp
                .Name = "FileName"
                .ColumnName = "FILE_NAME"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "File Name"
                .Description = "This value property displays the file name."
                .IsValueType = True
                .MaxLength = 40
                .AccessModifier = AccessModifiers.AllAllow
                .TypeRef = "FILE_NAME"
            End With
            schema.Add(prp)

            'Printer Name
            prp = New StringValuePropertyInfo
            With prp
                .Name = "PrinterName"
                .ColumnName = "PRINTER_NAME"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Printer"
                .Description = "This value property displays the name of the printer the report will print on."
                .IsValueType = True
                .MaxLength = 30
                .AccessModifier = AccessModifiers.AllAllow
                .TypeRef = "TABLE_VIEW_NAME"
            End With
            schema.Add(prp)

            'Print Flag
            prpB = New BooleanValuePropertyInfo
            With prpB
                .Name = "PrintFlag"
                .ColumnName = "PRINT_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Print"
                .Description = "This value property allows for the setting of the Print flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.AllAllow
                .TypeRef = "YES_NO"
            End With
            schema.Add(prpB)

            'Copies
            prpINT = New IntegerValuePropertyInfo
            With prpINT
                .Name = "Copies"
                .ColumnName = "COPIES"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Copies"
                .Description = "This value property displays the number of copies to be made."
                .IsValueType = True
                ' Copies accepts -99 to 99 and, unlike the key fields, is not marked required.
                .MinValue = -99
                .MaxValue = 99
                .AccessModifier = AccessModifiers.AllAllow
                .TypeRef = "numeric"
            End With
            schema.Add(prpINT)

            'Delete Flag
            prpB = New BooleanValuePropertyInfo
            With prpB
                .Name = "DeleteFlag"
                .ColumnName = "DELETE_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Delete"
                .Description = "This value property allows for the setting of the Delete flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.AllAllow
                .TypeRef = "YES_NO"
            End With
            schema.Add(prpB)

            'AddedBy
            prp = New StringValuePropertyInfo
            With prp
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                ' AddedBy is the only property here with an uppercase rule, and it is required
                ' along with the two key fields and both code properties.
                .Capitalization = CapitalizationRuleEnum.UPPERCASE
                .AccessModifier = AccessModifiers.AllAllow
                .TypeRef = "USER_ID"
            End With
            schema.Add(prp)

            'AddedOn
            prpD = New DateValuePropertyInfo
            With prpD
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.AllAllow
                .TypeRef = "datetime"
            End With
            schema.Add(prpD)

            'BO Job Id
            prpINT = New IntegerValuePropertyInfo
            With prpINT
                .Name = "BOJobId"
                .ColumnName = "BO_JOB_ID"
                ' Unlike ReportingJobId, this id is an Int32 and has no range limits set.
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "BO Job Id"
                .Description = "This value property displays the id of the report created in Business Objects Enterprise Server."
                .IsValueType = True
                .AccessModifier = AccessModifiers.AllAllow
                .TypeRef = "numeric"
            End With
            schema.Add(prpINT)

            'File Type Code
            prpC = New CodePropertyInfo
            With prpC
                .Name = "FileTypeCode"
                .ColumnName = "FILE_TYPE_CODE"
                .IsValueType = True
                ' Code properties hold an AppCode rather than a plain value, and the two
                ' parameters pair Subsystem TRS with Type FILE_TYPE to select which code list
                ' applies.
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "File Type"
                .Description = "File Type"
                .IsRequired = True
                .AccessModifier = AccessModifiers.AllAllow
                'Add the code parameters
                .Parameters.Add(New CodeParameter("Subsystem", "TRS", False))
                .Parameters.Add(New CodeParameter("Type", "FILE_TYPE", False))
            End With
            schema.Add(prpC)

            'Print Style Code
            prpC = New CodePropertyInfo
            With prpC
                .Name = "PrintStyleCode"
                .ColumnName = "PRINT_STYLE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Print Style"
                .Description = "Print Style"
                .IsRequired = True
                .AccessModifier = AccessModifiers.AllAllow
                'Add the code parameters
                .Parameters.Add(New CodeParameter("Subsystem", "TRS", False))
                ' Same pattern as FileTypeCode, with the Type parameter PRINT_STYLE selecting a
                ' different list within TRS.
                .Parameters.Add(New CodeParameter("Type", "PRINT_STYLE", False))
            End With
            schema.Add(prpC)
            ' The schema is registered only once all twelve properties are in it.
            schemas.Add(schema)

        End Sub

        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            Dim om As System.Type
            Dim mi As System.Reflection.MethodInfo

            ' Descriptors come from the concrete item type mapped to the item interface, not from
            ' this collection.
            om = App.GetAPITypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingJobFile))
            ' FlattenHierarchy together with Public and Static also finds a public shared
            ' PropertyDescriptors declared on a base class of the item type.
            mi = om.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static)
            If mi Is Nothing Then
                ' Without such a method, the plain TypeDescriptor list for the item type is
                ' returned with no custom ordering.
                Return TypeDescriptor.GetProperties(om)
            Else
                ' The method is invoked with no target because it is shared, and with no
                ' arguments, so only a parameterless method can succeed here.
                Return DirectCast(mi.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
            End If

        End Function


    End Class
End Namespace
