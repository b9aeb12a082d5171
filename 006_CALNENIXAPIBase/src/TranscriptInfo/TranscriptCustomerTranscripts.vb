Option Strict Off
Imports Milerel.DataServices.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.TranscriptInfo
Imports CALNENIX.Enumerations

Namespace TranscriptInfo

<Serializable()>
 Public Class TranscriptCustomerTranscripts
    Inherits Generated.TranscriptInfo.TranscriptCustomerTranscripts

#Region " Constructors "

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
#End Region

#Region " Private Variables "
    Dim _ShowVallidation As Boolean
    Dim _AllowRepeat As Boolean
    Dim _NoResponse As Boolean
#End Region

#Region " Public Functions "

    ''' <summary>
    ''' Flags are reset on each call so an answer from an earlier pass does not carry over. Returns
    ''' False when base validation fails or the duplicate warning has not been answered yet;
    ''' otherwise returns True after duplicates are either kept as REPEAT or removed.
    ''' </summary>
    Public Overrides Function CheckforUniqueTranscripts() As Boolean
        _ShowVallidation = False
        _AllowRepeat = False
        _NoResponse = False
        ' Base Validation of BO and CSLA Validations
        If Not Me.Validate() Then Return False

        ' Begin UI Validation and Warning Messages

        For iCount As Integer = Me.Count - 1 To 0 Step -1
            ' The loop runs from the last index down so RemoveItem does not shift rows not yet
            ' visited. Only New or Modified rows are checked for uniqueness; unchanged rows are
            ' left alone.
            If Me(iCount).ObjectState = BusinessObjectState.[New] OrElse Me(iCount).ObjectState = BusinessObjectState.Modified Then
                If Not Me(iCount).IsTranscriptUnique Then

                    ' Only the first duplicate raises the warning; its single answer then applies
                    ' to every later duplicate in this pass.
                    If Not _ShowVallidation Then
                        RaiseValidationforTranscriptUnique(Me(iCount))
                        'supressing following validations
                        _ShowVallidation = True
                    End If

                    ' With no answer yet, the method stops at the first duplicate, so nothing has
                    ' been removed or marked when False is returned.
                    If _NoResponse Then
                        Return False
                    End If

                    ' A Yes answer keeps the row and sets its status to REPEAT; any other answer
                    ' drops the duplicate from the collection.
                    If _AllowRepeat Then
                        Me(iCount).TranscriptStatusCode = Me(iCount).TranscriptStatusCode.List("REPEAT").ToCodeObject

                    Else
                        Me.RemoveItem(iCount)
                    End If
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Asserts the uniqueness warning, reads any response the user has already given, then removes
    ''' the issue so it is not kept in the response cache.
    ''' </summary>
    Private Sub RaiseValidationforTranscriptUnique(ByVal oCustTranscript As ITranscriptCustomerTranscript)
        ' Add new Transcript Unique warning to the validation manager

        CheckIsTranscriptUniqueIssue.Assert(True, oCustTranscript)

        'if warning issue is displayed to the user on the ui then the the sequence will be- repeat or allow multiple - the message will be “Test for this course is repeated. Do you want to repeat test for this course ?” If repeat is selected then the the transcript status code will be set to ”Repeat” else not.

        Dim oValidation As CALNENIX.API.Core.Validation.IIssue
        ' The lookup uses the same key the issue was asserted under, so it finds the entry just
        ' added for this transcript.
        oValidation = Me.ValidationIssues.Item(CheckIsTranscriptUniqueIssue.GetKey(oCustTranscript))

        If Not oValidation Is Nothing Then
            ' we must check to see if validation already has a response
            If oValidation.Responded Then
                If oValidation.Response.StandardResponseValue = API.Core.Validation.StandardResponseEnum.Yes Then
                    _AllowRepeat = True
                End If
            Else
                _NoResponse = True
            End If
            ' now we can remove the validation so its not added to the response cache
            Me.ValidationIssues.Remove(oValidation)
        End If
    End Sub

#End Region

End Class
End Namespace
