' Adds rules to the generated award program recognition row that lock a recognition level once
' nominees have received it. A count of AWD_NOMINEE_RECOGNITION rows, queried once and then
' cached, drives CanDelete and the RecognitionLevelCode and AwardQuantity setters, and each raises
' or clears a validation issue. New rows count as zero and stay fully editable. New rows get a
' SortOrder one above the current maximum.
Imports CALNENIX.API.Generated.AwardInfo
Imports CALNENIX.API.Base.CustomerInfo

Namespace AwardInfo
    <Serializable()> Public Class AwardProgramRecognition
        Inherits CALNENIX.API.Generated.AwardInfo.AwardProgramRecognition


#Region " Constructors "
        Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
#End Region
        ''' <summary>
        ''' Holds the nominee recognition count; stays Nothing until NomineeRecognitionCount first
        ''' queries it for a saved row.
        ''' </summary>
        Private _nomineeRecognitionCount As Integer?

#Region "Overridden Properties"

        Public Overrides ReadOnly Property CanDelete As Boolean
            Get
                ' Assert both raises the issue when the level has been awarded and clears an
                ' earlier one when it no longer applies, because a False expression removes it.
                Dim isRecognitionInNomineeRecognition As Boolean = NomineeRecognitionCount > 0
                DeleteAwardObjectIssue.Assert(isRecognitionInNomineeRecognition, Me, "Award Program Recognition",
                                       "This is already awarded, cannot delete this record.")

                If Not MyBase.CanDelete OrElse isRecognitionInNomineeRecognition Then
                    Return False
                End If

                Return True
            End Get
        End Property

        ''' <summary>
        ''' Set while the change notification runs, so a nested set of RecognitionLevelCode during
        ''' it passes False to the issue Assert.
        ''' </summary>
        Private _recursiveCall As Boolean = False
        Public Overrides Property RecognitionLevelCode As CALNENIX.API.Core.ICode
            Get
                Return MyBase.RecognitionLevelCode
            End Get
            Set(value As CALNENIX.API.Core.ICode)
                ' With no awards, the value is stored and then checked for duplicates: another
                ' container row with the same code string and a different AwardRecognitionId
                ' raises the issue, while an empty code string never does.
                If NomineeRecognitionCount = 0 Then
                    MyBase.RecognitionLevelCode = value
                    InvalidAwardPropertyValueIssue.Assert(Not String.IsNullOrEmpty(RecognitionLevelCodeString) AndAlso IsDuplicateRecognition(),
                                                          Me, "RecognitionLevelCode",
                                                          $"Recognition level '{ RecognitionLevelCode.Description }' already exists for the award.")
                Else
                    ' Once awarded, the value is not stored; the notification lets listeners read
                    ' the unchanged value back.
                    CannotChangeAwardPropertyValueIssue.Assert(Not _recursiveCall, Me, "Recognition Level Code", "This is already awarded, cannot edit Award Level.")
                    _recursiveCall = True

                    NotifyPropertyChanged("RecognitionLevelCode")
                    _recursiveCall = False
                End If
            End Set
        End Property

        Public Overrides Property AwardQuantity As Integer
            Get
                Return MyBase.AwardQuantity
            End Get

            Set(value As Integer)
                ' With 3 nominee recognitions, setting 2 raises the issue and only notifies,
                ' keeping the old quantity; setting 3 clears the issue and stores it.
                CannotChangeAwardPropertyValueIssue.Assert(value < NomineeRecognitionCount, Me, "Award Quantity",
                                        "Award Quantity cannot be set to less than total award winnners for this award level.")
                If value >= NomineeRecognitionCount Then
                    MyBase.AwardQuantity = value
                Else
                    NotifyPropertyChanged("AwardQuantity")
                End If
            End Set
        End Property


        Public Overrides Sub Validate()
            MyBase.Validate()

            ' Only new rows still at 0 are numbered, so a sort order the caller set is kept.
            If IsNewObjectFlag AndAlso SortOrder = 0 Then
                SortOrder = GetMaxSortOrder() + 1
            End If
        End Sub

        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
            SortOrder = GetMaxSortOrder() + 1
        End Sub

        Private Function IsDuplicateRecognition() As Boolean
            Return Container.Cast(Of Object)() _
                        .Where(Function(obj) obj.AwardRecognitionId <> AwardRecognitionId AndAlso
                                            obj.RecognitionLevelCodeString = RecognitionLevelCodeString) _
                        .FirstOrDefault IsNot Nothing
        End Function

        Private Function GetMaxSortOrder() As Integer
            ' The parent's recognitions include unsaved rows that the query would miss. With no
            ' parent award, ISNULL makes the query return 0 for an award with no rows, so the
            ' first row gets 1.
            If ParentObject IsNot Nothing AndAlso TypeOf ParentObject Is API.AwardInfo.IAwardProgram Then
                Dim parentAward = DirectCast(ParentObject, API.AwardInfo.IAwardProgram)
                Return parentAward.Recognitions.Cast(Of Object).Select(Function(obj) obj.SortOrder).Max
            Else
                Return AwardCommon.ExecuteSQLAndReturnSingleValue(Of Integer) _
                        ($"SELECT ISNULL(MAX(SORT_ORDER),0) MAX_SORT_ORDER" &
                         $" FROM AWD_PROGRAM_RECOGNITION" &
                         $" WHERE AWARD_ID={AwardId}")
            End If
        End Function

        Private ReadOnly Property NomineeRecognitionCount As Integer
            Get
                If IsNewObjectFlag Then Return 0
                ' Queried once per object and reused afterwards, so recognitions added later are
                ' not seen by this instance.
                If Not _nomineeRecognitionCount.HasValue Then
                    _nomineeRecognitionCount = AwardCommon.ExecuteSQLAndReturnSingleValue(Of Integer) _
                         ($"SELECT COUNT(AWARD_RECOGNITION_ID) COUNT" &
                          $" FROM AWD_NOMINEE_RECOGNITION" &
                          $" WHERE AWARD_RECOGNITION_ID={AwardRecognitionId}")
                End If
                Return _nomineeRecognitionCount.GetValueOrDefault(0)
            End Get
        End Property

#End Region

    End Class


End Namespace
