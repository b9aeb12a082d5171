' Customizes how a new transcript upload record is written. GetCommands takes the base request
' list; for a new object only, it swaps each request whose SQL is the TRN_UPLOAD insert carrying
' SEQUENCE_NO for an insert built by GetTrnUploadInsertCommand. All other requests keep their
' place in the list. That replacement insert reads the schema's value properties against the
' current source row. Objects in any other state get the base list unchanged.
Imports CALNENIX.Interfaces
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.Common.Utilities

Namespace TranscriptInfo
  <Serializable()>
  Public Class TranscriptUpload
    Inherits CALNENIX.API.Generated.TranscriptInfo.TranscriptUpload
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(Container As Core.IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub
    Public Sub New(Container As Core.IBusinessObjectCollection, Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub
    Public Sub New(Schema As Core.ISchema)
      MyBase.New(Schema)
    End Sub
#Region " Business Logic "


    ' Override the GetCommands Method and Change the way it appears in the script file.
    Public Overrides Function GetCommands() As IRequestSet
      Dim RequestList As IRequestSet = MyBase.GetCommands
      If Me.ObjectState = BusinessObjectState.NewObject Then
        Dim UploadCommand As IRequestSet = Nothing
        Dim Request As IRequest = Nothing
        Dim InsertCommand As IRequestSet = Nothing
        UploadCommand = New DataAccess.RequestSet()
        For Each Request In RequestList
          ' Both substring tests are case-sensitive, so only SQL spelled exactly "insert
          ' TRN_UPLOAD(" is replaced.
          If Request.SQL.Contains("insert TRN_UPLOAD(") _
                   AndAlso Request.SQL.Contains("SEQUENCE_NO") Then
            InsertCommand = GetTrnUploadInsertCommand()
            ' CObj forces a reference comparison on the interface value.
            If CObj(InsertCommand) IsNot Nothing AndAlso InsertCommand.Count > 0 Then
              UploadCommand.Add(InsertCommand)
            End If
          Else
            UploadCommand.Add(Request)
          End If
        Next
        Return UploadCommand
      End If
      Return RequestList
    End Function

    ''' <summary>
    ''' Builds one insert for the schema table from the current row, leaving out ADDDATE,
    ''' SEQUENCE_NO and any column whose quoted value is null or an empty string.
    ''' </summary>
    Function GetTrnUploadInsertCommand() As IRequestSet
      Dim request_set As IRequestSet = New DataAccess.RequestSet
      Dim request As InsertRequest
      Dim key As String
      Dim value As String
      request = New InsertRequest
      request.TableName = Schema.TableName
      For Each vp As Core.IValuePropertyInfo In Schema.ValueProperties
        key = vp.ColumnName
        value = vp.QuotedValue(Me.SourceRow(vp.ColumnName))
        Select Case True
          ' The match ignores case, so the values '', null and NULL are skipped, while 'ABC' is
          ' added.
          Case String.Compare(value, "''", True) = 0 OrElse String.Compare(value, "null", True) = 0
            'Exclude empty columns in the SQL by doing nothing here.
          Case String.Compare(key.ToUpper, "ADDDATE", True) = 0
          Case String.Compare(key.ToUpper, "SEQUENCE_NO", True) = 0
          Case Else
            request.AddColumn(vp.ColumnName, value)
        End Select
      Next
      ' request is always set above, so the returned set holds exactly one insert.
      If Not request Is Nothing Then request_set.Add(request)
      Return request_set
    End Function


#End Region

  End Class
End Namespace
