' Represents a duplicate-matching function for an application and enforces that turning it on can
' switch off the other active functions for the same application. Assigning ActiveFlag queries for
' another active function and raises an issue that the user must answer. The answer either reverts
' the change or sets a private pending flag. GetCommands reads that flag to add an update setting
' ACTIVE_FLAG to 'N' on every other match function of the application, before the record's own
' commands.
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.BusinessObjects.Validations
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces
Imports CALNENIX.SqlObjects
Imports UpdateRequest = CALNENIX.DataAccess.UpdateRequest

Namespace CustomerInfo
<Serializable()> Public Class CustomerDuplicateMatchFunction
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerDuplicateMatchFunction

    ''' <summary>
    ''' Set only by an accepted ActiveFlag change, and cleared by every new ActiveFlag assignment
    ''' and once GetCommands has queued the update.
    ''' </summary>
    Private _boolUpdateActiveFlagForOtherDuplicateMatchFunction As Boolean = False
#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region " Properties "

#End Region

#Region " Methods "

    Public Overrides Function GetCommands() As CALNENIX.Interfaces.IRequestSet
        Dim result As IRequestSet = New RequestSet
        Dim objUpdateRequest As UpdateRequest
        objUpdateRequest = New UpdateRequest
        ' The bulk deactivation is queued only while validation issues are empty, so a record with
        ' open issues saves only its own changes.
        If (_boolUpdateActiveFlagForOtherDuplicateMatchFunction AndAlso Me.ValidationIssues.Count = 0) Then

            objUpdateRequest.TableName = "CUS_DUP_MATCH_FUNCTION"
            objUpdateRequest.AddColumn("ACTIVE_FLAG", Functions.QuoteString("N"))
            objUpdateRequest.AddColumn("MODOPER", Functions.QuoteString(Me.AddModOperatorAlias))
            objUpdateRequest.AddColumn("MODDATE", Functions.QuoteString(Functions.InvariantDateFormat(ServerDateTime.Date)))
            ' Single quotes in the match function and application values are doubled before being
            ' placed inside the quoted SQL conditions. For example, O'X becomes O''X.
            objUpdateRequest.AddCondition(String.Format("MATCH_FUNCTION<>'{0}'", Replace(Me.MatchFunction, "'", "''")))
            objUpdateRequest.AddCondition(String.Format("APPLICATION='{0}'", Replace(Me.ApplicationString, "'", "''")))

            If (Not result Is Nothing) Then
                result.Add(objUpdateRequest)
            End If

            _boolUpdateActiveFlagForOtherDuplicateMatchFunction = False
        End If
        ' The deactivation update is added before the base commands, so it runs ahead of this
        ' record's own save within the request set.
        result.Add(MyBase.GetCommands)

        Return result
    End Function

    Public Overrides Property ActiveFlag() As Boolean
        Get
            Return MyBase.ActiveFlag
        End Get
        Set(ByVal value As Boolean)
            ' The previous value is kept so the change can be undone if the user declines. The
            ' pending flag is reset so that an earlier acceptance does not carry over.
            Dim oldValue As Boolean = MyBase.ActiveFlag
            MyBase.ActiveFlag = value
            _boolUpdateActiveFlagForOtherDuplicateMatchFunction = False

            ' The database is queried only on a real change. The issue condition is the new value,
            ' so it fires on activation and not on deactivation.
            If oldValue <> MyBase.ActiveFlag AndAlso IsExistActiveDuplicateMatchFunction() Then

                DuplicateMatchFunctionActiveIssue.Assert(Me.ActiveFlag, Me)
                Dim issue As IIssue = Me.ValidationIssues(DuplicateMatchFunctionActiveIssue.GetKey(Me))

                If (Not issue Is Nothing) Then
                    ' An unanswered issue, or an answer of No, puts the old value back. Any other
                    ' answer keeps the activation and queues the deactivation of the others.
                    ' Either way the issue is then removed so it does not block saving.
                    If (Not issue.Responded OrElse issue.Response.StandardResponseValue = StandardResponseEnum.No) Then
                        MyBase.ActiveFlag = oldValue
                        _boolUpdateActiveFlagForOtherDuplicateMatchFunction = False
                    Else
                        _boolUpdateActiveFlagForOtherDuplicateMatchFunction = True
                    End If
                    Me.ValidationIssues.Remove(issue)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Checks CUS_DUP_MATCH_FUNCTION for a row with a different MATCH_FUNCTION, ACTIVE_FLAG 'Y' and
    ''' this record's APPLICATION value.
    ''' </summary>
    Private Function IsExistActiveDuplicateMatchFunction() As Boolean

        Dim executeRequest As New ExistsRequest("CUS_DUP_MATCH_FUNCTION")
        executeRequest.Tables.Add("CUS_DUP_MATCH_FUNCTION")
        executeRequest.QueryParameters.Add("CUS_DUP_MATCH_FUNCTION", "MATCH_FUNCTION", "MATCH_FUNCTION", Me.MatchFunction, System.Data.ParameterDirection.Input, CALNENIX.SqlObjects.QueryOperatorType.NotEqual)
        executeRequest.QueryParameters.Add("CUS_DUP_MATCH_FUNCTION", "ACTIVE_FLAG", "ACTIVE_FLAG", "Y", System.Data.ParameterDirection.Input, CALNENIX.SqlObjects.QueryOperatorType.Equal)
        executeRequest.QueryParameters.Add("CUS_DUP_MATCH_FUNCTION", "APPLICATION", "APPLICATION", Me.ApplicationString, System.Data.ParameterDirection.Input, CALNENIX.SqlObjects.QueryOperatorType.None)

        Dim iQueryResult As CALNENIX.SqlObjects.IQueryResult
        iQueryResult = App.Execute(executeRequest)

        ' A failed query, a missing result set or zero rows all count as "none found". In those
        ' cases activation goes ahead without asking the user.
        If iQueryResult Is Nothing OrElse _
            Not iQueryResult.Success OrElse _
            iQueryResult.DataSet Is Nothing OrElse _
            iQueryResult.DataSet.Tables Is Nothing OrElse _
            iQueryResult.DataSet.Tables.Count <= 0 OrElse _
            iQueryResult.DataSet.Tables(0).Rows Is Nothing OrElse _
            iQueryResult.DataSet.Tables(0).Rows.Count <= 0 Then

            Return False
        End If

        Return True

    End Function
#End Region
End Class

End Namespace
