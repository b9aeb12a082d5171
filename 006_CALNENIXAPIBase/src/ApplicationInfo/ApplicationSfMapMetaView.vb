' Extends the generated meta-view business object with two routines that reconcile its column
' collection against an external schema. One reads field descriptions of a Salesforce object
' through the bulk API client. The other reads the column layout of a database table or view
' through the application's data access. Both follow the same pattern: add a column for each
' external field not yet present, mapping its type to a one-letter code, then collect the indices
' of columns that no longer exist externally and remove them. GetConnectionParameters and
' GetParameterValue build the Salesforce settings from stored interface parameters.
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports System.Data
Imports System.Text.RegularExpressions

Namespace ApplicationInfo
    <Serializable()>
    Public Class ApplicationSfMapMetaView
        Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationSfMapMetaView
        ''' <summary>
        ''' Holds the column name being checked during each removal pass; the Salesforce lambda
        ''' reads it, so it is set before every Array.Find call.
        ''' </summary>
        Dim _oExistingName As String

        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Syncs the column list to the Salesforce object named by objectName. Columns already
        ''' present are left as they are, so captions or types edited earlier are not overwritten.
        ''' </summary>
        Public Sub RefreshSalesforceSync(objectName As String)
            Dim sfParams = GetConnectionParameters()

            Dim bulkApi As New SFBulkAPIConnector.Connection.BulkApiClient(sfParams, "BULKAPIURL")
            Dim objResponse = bulkApi.describeSObject(objectName)

            Dim columnName As String

            For Each item In objResponse.fields

                columnName = item.name
                ' Matching is by exact ColumnName, so a second refresh of an unchanged object adds
                ' nothing.
                If Me.ApplicationSfMapMetaViewColumns IsNot Nothing AndAlso Me.ApplicationSfMapMetaViewColumns.FindObject("ColumnName", columnName) Is Nothing Then
                    Dim newColumn = Me.ApplicationSfMapMetaViewColumns.AddNew
                    With newColumn
                        .ColumnName = columnName
                        .ColumnCaption = item.label
                        ' Date and datetime map to D; percent, currency, int and double map to N;
                        ' any other Salesforce type falls to S. For example, a currency field gets
                        ' N.
                        Select Case item.type
                            Case SFBulkAPIConnector.BulkAPIConnector.fieldType.datetime, SFBulkAPIConnector.BulkAPIConnector.fieldType.date
                                .DatatypeCodeString = "D"
                            Case SFBulkAPIConnector.BulkAPIConnector.fieldType.percent, SFBulkAPIConnector.BulkAPIConnector.fieldType.currency, SFBulkAPIConnector.BulkAPIConnector.fieldType.int, SFBulkAPIConnector.BulkAPIConnector.fieldType.double
                                .DatatypeCodeString = "N"
                            Case Else
                                .DatatypeCodeString = "S"
                        End Select
                        ' Only this path copies a length; the database path leaves ColumnLength
                        ' unset.
                        .ColumnLength = item.length

                    End With
                End If
            Next
            ' Removal pass: any column whose name no longer appears among the described fields is
            ' dropped.
            If Me.ApplicationSfMapMetaViewColumns IsNot Nothing AndAlso Me.ApplicationSfMapMetaViewColumns.Count > 0 Then
                Dim iRemoveAt As New List(Of Integer)
                For Each iItem As CALNENIX.API.Generated.ApplicationInfo.ApplicationSfMapMetaViewColumn In Me.ApplicationSfMapMetaViewColumns
                    _oExistingName = iItem.ColumnName
                    Dim existField As SFBulkAPIConnector.BulkAPIConnector.Field = Array.Find(objResponse.fields, Function(x) x.name = _oExistingName)
                    If existField Is Nothing Then
                        ' Inserting at position 0 keeps the list in descending index order, so
                        ' removal runs from the highest index down and no removal shifts a
                        ' position still pending. Example: columns missing at indices 1 and 3 give
                        ' [3, 1]; removing 3 and then 1 leaves the others intact.
                        iRemoveAt.Insert(0, Me.ApplicationSfMapMetaViewColumns.IndexOf(iItem))
                    End If
                Next
                ' Removal is deferred until enumeration has finished, so the loop above never sees
                ' the collection change under it.
                For i As Integer = 0 To iRemoveAt.Count - 1
                    Me.ApplicationSfMapMetaViewColumns.RemoveAt(iRemoveAt(i))
                Next
            End If

        End Sub

        ''' <summary>
        ''' Builds the Salesforce connection settings from the application interface parameters for
        ''' the SALESFORCE interface. Each setting is looked up by its parameter name, and a missing
        ''' one becomes an empty string rather than an error.
        ''' </summary>
        Private Function GetConnectionParameters() As SFBulkAPIConnector.Helper.ConnectionParameter


            Dim oApplicationInterfaceParameters As API.ApplicationInfo.IApplicationInterfaceParameters = Me.GetCollectionReadOnly(CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationInterfaceParameters")

            ' The filter is added before Fill so that only this interface's rows are loaded.
            oApplicationInterfaceParameters.Filter.Add("Interface", "SALESFORCE")
            oApplicationInterfaceParameters.Fill()

            Dim sfParams = New SFBulkAPIConnector.Helper.ConnectionParameter()

            sfParams.Username = GetParameterValue(oApplicationInterfaceParameters, "USERNAME")
            sfParams.Password = GetParameterValue(oApplicationInterfaceParameters, "PASSWORD")
            sfParams.ConsumerKey = GetParameterValue(oApplicationInterfaceParameters, "CONSUMERKEY")
            sfParams.ConsumerSecret = GetParameterValue(oApplicationInterfaceParameters, "CONSUMERSECRET")
            sfParams.SecurityToken = GetParameterValue(oApplicationInterfaceParameters, "SECURITYTOKEN")
            sfParams.Environment = GetParameterValue(oApplicationInterfaceParameters, "ENVIRONMENT")
            sfParams.Version = GetParameterValue(oApplicationInterfaceParameters, "VERSION")
            sfParams.HostUrlProduction = GetParameterValue(oApplicationInterfaceParameters, "HOSTURLPRODUCTION")
            sfParams.HostUrlSandbox = GetParameterValue(oApplicationInterfaceParameters, "HOSTURLSANDBOX")
            sfParams.BulkApiUrl = GetParameterValue(oApplicationInterfaceParameters, "BULKAPIURL")
            Return sfParams
        End Function

        ''' <summary>
        ''' Returns the ParameterValue of the entry whose ParameterName equals Key, or String.Empty
        ''' when none matches.
        ''' </summary>
        Private Function GetParameterValue(oApplicationInterfaceParameters As API.ApplicationInfo.IApplicationInterfaceParameters, Key As String) As String
            Dim oParameter As API.ApplicationInfo.IApplicationInterfaceParameter = oApplicationInterfaceParameters.FindObject("ParameterName", Key)
            If oParameter IsNot Nothing Then
                Return oParameter.ParameterValue
            Else
                Return String.Empty
            End If
        End Function

        ''' <summary>
        ''' Syncs the column list to the schema of the database table or view named by objectName,
        ''' using a query that returns columns but no rows.
        ''' </summary>
        Public Sub RefreshPersonifySync(objectName As String)

            ' The name is concatenated straight into SQL, so only word characters, dots and square
            ' brackets are accepted. An empty name, or one such as "dbo.Customer x" with a space,
            ' makes the method return without changes.
            If String.IsNullOrEmpty(objectName) OrElse Not Regex.IsMatch(objectName, "^[\w\.\[\]]+$") Then
                Exit Sub
            End If

            Dim sqlBuilder As New System.Text.StringBuilder

            sqlBuilder.Append(" SELECT * FROM ")
            sqlBuilder.Append(objectName)
            ' The always-false condition returns an empty result whose table still carries the
            ' column definitions.
            sqlBuilder.Append(" WHERE 1 = 2 ")
            'Call the Data Access to Unpack the data for this request.
            Dim result As CALNENIX.Interfaces.IResultSet = Global.App.GetData(New DataAccess.SimpleRequest("TableSchema", sqlBuilder.ToString, Nothing))
            Dim _oDs As DataSet = result.Unpack()

            Dim columnName As String


            ' Anything other than exactly one returned table leaves the columns unchanged.
            If _oDs.Tables.Count = 1 Then
                For Each item As DataColumn In _oDs.Tables(0).Columns
                    columnName = item.ColumnName
                    'MetaViewColumns if META does not include column then delete it in Sync.
                    columnName = "[" & columnName.TrimStart("[").TrimEnd("]") & "]"
                    If Me.ApplicationSfMapMetaViewColumns IsNot Nothing AndAlso Me.ApplicationSfMapMetaViewColumns.FindObject("ColumnName", columnName) Is Nothing Then
                        Dim newColumn = Me.ApplicationSfMapMetaViewColumns.AddNew
                        With newColumn
                            .ColumnName = columnName
                            .ColumnCaption = item.Caption

                            ' The lowercased CLR type name decides the code. System.DateTime gives
                            ' datetime and maps to D, System.Int32 gives int32 and maps to N, and
                            ' System.String falls through to S.
                            Select Case item.DataType.Name.ToLower
                                Case "date", "datetime"
                                    .DatatypeCodeString = "D"
                                Case "int", "integer", "double", "numeric", "float", "decimal", "long", "int16", "int32", "int64", "single"
                                    .DatatypeCodeString = "N"
                                Case Else
                                    .DatatypeCodeString = "S"
                            End Select
                        End With
                    End If
                Next
                If Me.ApplicationSfMapMetaViewColumns IsNot Nothing AndAlso Me.ApplicationSfMapMetaViewColumns.Count > 0 Then
                    Dim iRemoveAt As New List(Of Integer)
                    For Each iItem As CALNENIX.API.Generated.ApplicationInfo.ApplicationSfMapMetaViewColumn In Me.ApplicationSfMapMetaViewColumns
                        'create same format used in master.
                        _oExistingName = iItem.ColumnName.TrimStart("[").TrimEnd("]")
                        If _oDs.Tables(0).Columns(_oExistingName) Is Nothing Then
                            ' This builds the same descending index list as the Salesforce path,
                            ' so RemoveAt below never shifts an index still pending.
                            iRemoveAt.Insert(0, Me.ApplicationSfMapMetaViewColumns.IndexOf(iItem))
                        End If
                    Next
                    For i As Integer = 0 To iRemoveAt.Count - 1
                        Me.ApplicationSfMapMetaViewColumns.RemoveAt(iRemoveAt(i))
                    Next
                End If
            End If
        End Sub

    End Class
End Namespace
