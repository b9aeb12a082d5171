' Defines the typed collection of reporting job status entries, implementing the interface that
' ReportingJob.Statuses returns. InitializeClass fixes the collection name and resolves both the
' list and item types through the application's interface-to-type lookup. InitializeSchema then
' records, for each item property, its column in TRS_JOB_STATUS, its type and its limits. The
' public members wrap the untyped base collection and cast items to IReportingJobStatus. Fill(id)
' resets the shared Filter to a single status id before calling the base Fill.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ReportingInfo
''' <summary>
''' ListBindable and Bindable mark the collection as a data-binding source for
''' System.ComponentModel-aware consumers.
''' </summary>
<Serializable>
<ListBindable(True)>
<Bindable(True)>
<Description("A collection of ReportingJobStatus objects.")>
Public Class ReportingJobStatuses
	Inherits BusinessObjectCollection
	Implements CALNENIX.API.ReportingInfo.IReportingJobStatuses

#Region " Base object constructors "

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(OrgId As String, OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	Public Sub New(Name As String, ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

    Protected Overrides Sub InitializeClass()
        ' A name that is already set is kept; only an empty name is replaced with
        ' ReportingJobStatuses.
        If Name.Length = 0 Then Name = "ReportingJobStatuses"
        CALNENIXNamespace = Enumerations.NamespaceEnum.ReportingInfo
        _ListInterface = GetType(CALNENIX.API.ReportingInfo.IReportingJobStatuses)
        ' The concrete list and item types come from GetAPITypeForInterface rather than being
        ' named here, so they follow whatever classes the application maps to these interfaces.
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.ReportingInfo.IReportingJobStatus)
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region

    ''' <summary>
    ''' Shadows provides a typed indexer. An index outside 0 to Count - 1 returns Nothing instead of
    ''' throwing; with 3 items, for example, both -1 and 3 yield Nothing.
    ''' </summary>
    Public Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingJobStatus Implements CALNENIX.API.ReportingInfo.IReportingJobStatuses.Item
        Get
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.ReportingInfo.IReportingJobStatus)
            Else
                Return Nothing
            End If
        End Get
    End Property

	''' <summary>
	''' Filter.Reset comes first so conditions left from an earlier fill do not combine with the id.
	''' The Long is passed as text, so 42 becomes "42".
	''' </summary>
	Public Overridable Overloads Sub Fill(ReportingJobStatusId As Long)
		Filter.Reset()
		Filter.Add("ReportingJobStatusId", CStr(ReportingJobStatusId))
		Fill()
	End Sub

	''' <summary>
	''' Returns Count - 1 measured after the base Add: for a list that held 2 items this is 2, the
	''' new item's index when the base appends at the end.
	''' </summary>
	Public Overloads Function Add(Item As CALNENIX.API.ReportingInfo.IReportingJobStatus) As Integer Implements CALNENIX.API.ReportingInfo.IReportingJobStatuses.Add
		MyBase.Add(Item)
		Return Count - 1
    End Function

    Public Shadows Function AddNew() As CALNENIX.API.ReportingInfo.IReportingJobStatus Implements CALNENIX.API.ReportingInfo.IReportingJobStatuses.AddNew
        Return CType(MyBase.AddNew(), CALNENIX.API.ReportingInfo.IReportingJobStatus)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this builds the object through BaseCreateNew and sets IsNewObjectFlag itself
    ''' before handing it back typed.
    ''' </summary>
    Public Shadows Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingJobStatus Implements CALNENIX.API.ReportingInfo.IReportingJobStatuses.CreateNew
		Dim Obj As IBusinessObject = MyBase.BaseCreateNew()
		Obj.IsNewObjectFlag = True
		Return CType(Obj, CALNENIX.API.ReportingInfo.IReportingJobStatus)
	End Function

	Public Overloads Sub Remove(Item As CALNENIX.API.ReportingInfo.IReportingJobStatus) Implements CALNENIX.API.ReportingInfo.IReportingJobStatuses.Remove
		MyBase.Remove(Item)
	End Sub

	''' <summary>
	''' Schema.Name reads _ListInterface, so this relies on InitializeClass having already set it.
	''' The schema is registered only by the final Schemas.Add, after every property entry has been
	''' added.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		Dim Schema As ISchema = New Schema
		Schema.Name = _ListInterface.FullName
		Schema.ItemCaption = "Reporting Job Status"
		Schema.TableName = "TRS_JOB_STATUS"
		Schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

		Dim PropInfoValue As LongValuePropertyInfo
		PropInfoValue = New LongValuePropertyInfo
		' ReportingJobStatusId is the only entry with a KeyPosition and the only auto-numbered
		' one, limited to 0 through 999999999999.
		With PropInfoValue
			.Name = "ReportingJobStatusId"
			.ColumnName = "TRS_JOB_STATUS_ID"
			.Type = GetType(System.Int64)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Job Status ID"
			.Description = "This value property displays the job status ID."
			.IsValueType = True
			.IsAutoNumbered = True
			.IsRequired = True
			.KeyPosition = 1
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "NUMERIC_ID"
		End With
		Schema.Add(PropInfoValue)

		PropInfoValue = New LongValuePropertyInfo
		' ReportingJobId follows the same required range rules as the status id, but it is neither
		' a key nor auto-numbered.
		With PropInfoValue
			.Name = "ReportingJobId"
			.ColumnName = "TRS_JOB_ID"
			.Type = GetType(System.Int64)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Job"
			.Description = "This value property displays the reporting job ID."
			.IsValueType = True
			.IsRequired = True
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "NUMERIC_ID"
		End With
		Schema.Add(PropInfoValue)

        Dim PropInfoDate As DateValuePropertyInfo
        PropInfoDate = New DateValuePropertyInfo
        With PropInfoDate
            .Name = "StatusTimestamp"
            .ColumnName = "STATUS_TIMESTAMP"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Time Stamp"
            .Description = "This value property displays the time-stamp."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        Schema.Add(PropInfoDate)

		Dim PropInfoString As StringValuePropertyInfo
		PropInfoString = New StringValuePropertyInfo
		With PropInfoString
			.Name = "Description"
			.ColumnName = "DESCRIPTION"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Description"
			.Description = "This value property displays the description."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 50
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "MEDIUM_DESCRIPTION"
		End With
		Schema.Add(PropInfoString)

		' LogMessage is the only string entry left optional, and it allows 2000 characters against
		' 50 for the required Description.
		PropInfoString = New StringValuePropertyInfo
		With PropInfoString
			.Name = "LogMessage"
			.ColumnName = "LOG_MESSAGE"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.ValueProperty
			.Caption = "Log Message"
			.Description = "This value property displays the log message."
			.IsValueType = True
			.MaxLength = 2000
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "COMMENTS_LONG"
		End With
		Schema.Add(PropInfoString)

        Dim PropInfoAudit As StringValuePropertyInfo
        PropInfoAudit = New StringValuePropertyInfo
		' AddedBy is required, limited to 20 characters and set for upper-case capitalization,
		' while AddedOn below carries no required flag.
		With PropInfoAudit
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        Schema.Add(PropInfoAudit)

        Dim PropInfoAuditDate As DateValuePropertyInfo
        PropInfoAuditDate = New DateValuePropertyInfo
        With PropInfoAuditDate
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        Schema.Add(PropInfoAuditDate)

		Dim PropInfoCode As CodePropertyInfo
		PropInfoCode = New CodePropertyInfo
		' Unlike the value entries, StatusCode uses PropertyTypeEnum.CodeProperty with type
		' AppCode. It is required and carries Subsystem TRS and Type STATUS as CodeParameter
		' entries.
		With PropInfoCode
			.Name = "StatusCode"
			.ColumnName = "STATUS_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.CodeProperty
			.Type = GetType(AppCode)
			.Caption = "Job Status"
			.Description = "Job Status"
			.IsRequired = True
			.AccessModifier = AccessModifiers.Public
			.Parameters.Add(New CodeParameter("Subsystem", "TRS", False))
			.Parameters.Add(New CodeParameter("Type", "STATUS", False))
		End With
		Schema.Add(PropInfoCode)

		Schemas.Add(Schema)
	End Sub

    ''' <summary>
    ''' Looks for a public shared PropertyDescriptors on the registered item type, including
    ''' inherited ones through FlattenHierarchy, and invokes it with no instance and no arguments.
    ''' When none is found, it falls back to TypeDescriptor.GetProperties for the item type.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim ObjectType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingJobStatus))
        Dim PropertyDescriptorsMethod As Reflection.MethodInfo = ObjectType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public)
        If PropertyDescriptorsMethod Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(ObjectType)
        Else
            Return CType(PropertyDescriptorsMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function

End Class
End Namespace
