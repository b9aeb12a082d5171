' Defines a configurable application question with date-bounded activity and delete protection.
' New rows take their sort order from the container size, Validate flags an end date before the
' start date, ActiveFlag treats a past end date as inactive, and CanDelete blocks removal while
' product links exist. The AnswerTypeCode and AnswerRequiredFlag setters both recompute
' _MarkasRequired, so AnswerValidationCode is required only for required choice-style answers,
' whichever property is set last.
Imports CALNENIX.API.Core
Imports CALNENIX.Common.Utilities

Namespace ApplicationInfo
    <Serializable()>
    Public Class ApplicationQuestion
        Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationQuestion

        ''' <summary>
        ''' Holds the last computed requirement for AnswerValidationCode; both answer setters
        ''' recompute it.
        ''' </summary>
        Private _MarkasRequired As Boolean = False

#Region " CONSTRUCTORS "
        Public Sub New()
            MyBase.new()
        End Sub
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.new(Container)
        End Sub
        Public Sub New(Container As IBusinessObjectCollection, row As DataRow)
            MyBase.new(Container, row)
        End Sub
        Public Sub New(Schema As ISchema)
            MyBase.new(Schema)
        End Sub
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' Uses the container's current count; for example, a container holding three items
            ' gives SortOrder 3.
            SortOrder = Container.Count
        End Sub

        Public Overrides Sub Validate()
            MyBase.Validate()

            ' Date.MinValue means no end date. The assert receives True only when an end date is
            ' set and falls before StartDate, such as an end date one day earlier than the start.
            StartDateLessThenEndDate.Assert(Not (EndDate = Date.MinValue OrElse EndDate >= StartDate), Me)
        End Sub

        Public Overrides ReadOnly Property ActiveFlag As Boolean
            Get
                ' An end date equal to today's server date still counts as active; only a strictly
                ' earlier date returns False.
                If EndDate <> Date.MinValue Then
                    If EndDate < [Global].ServerDateTime.Date Then
                        Return False
                    End If
                End If
                Return True
            End Get
        End Property
        Public Overrides ReadOnly Property CanDelete As Boolean
            Get
                Dim flag As Boolean = True

                ' Any linked QuestionProduct row blocks deletion, and the getter itself asserts
                ' CanNotDeleteQuestionIssue with the opposite of its result.
                If QuestionProduct.Count > 0 Then flag = False
                CanNotDeleteQuestionIssue.Assert(Not flag, Me)

                Return flag
            End Get
        End Property

        Public Overrides Property AnswerTypeCode As CALNENIX.API.Core.ICode
            Get
                Return MyBase.AnswerTypeCode
            End Get
            Set(ByVal value As CALNENIX.API.Core.ICode)
                MyBase.AnswerTypeCode = value
                ' The requirement holds only when an answer is required and the type is CHECKBOX,
                ' DROP_DOWN or RADIO_BUTTON; a required answer of any other type leaves
                ' AnswerValidationCode optional.
                _MarkasRequired = If(AnswerRequiredFlag AndAlso (StringsEqual(AnswerTypeCodeString, "CHECKBOX") _
                                      OrElse StringsEqual(AnswerTypeCodeString, "DROP_DOWN") _
                                      OrElse StringsEqual(AnswerTypeCodeString, "RADIO_BUTTON")) _
                                     , True, False)
                Me.Required("AnswerValidationCode") = _MarkasRequired

            End Set
        End Property

        Public Overrides Property AnswerRequiredFlag As Boolean
            Get
                Return MyBase.AnswerRequiredFlag

            End Get
            Set(ByVal value As Boolean)
                MyBase.AnswerRequiredFlag = value
                ' Recomputed here as well, so the outcome is the same whichever of the two
                ' properties is assigned last.
                _MarkasRequired = If(AnswerRequiredFlag AndAlso (StringsEqual(AnswerTypeCodeString, "CHECKBOX") _
                                      OrElse StringsEqual(AnswerTypeCodeString, "DROP_DOWN") _
                                      OrElse StringsEqual(AnswerTypeCodeString, "RADIO_BUTTON")) _
                                     , True, False)
                Me.Required("AnswerValidationCode") = _MarkasRequired
            End Set
        End Property

    End Class
End Namespace
