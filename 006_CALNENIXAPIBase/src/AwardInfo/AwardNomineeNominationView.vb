' Guards nominee status changes made through the nomination view. A change from or to "AWARDED" is
' refused: an issue is raised and a change notification is re-raised, and the stored status is
' kept. Any other change is written to both this view and its Nominee, with both stamped with the
' server time.
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Generated
Imports CALNENIX.Common

Namespace AwardInfo
    <Serializable()>
    Public Class AwardNomineeNominationView
        Inherits Global.CALNENIX.API.Generated.AwardInfo.AwardNomineeNominationView


        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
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

        ''' <summary>
        ''' Set around the re-raised notification so that, if handling it re-enters this setter, the
        ''' issue is not asserted a second time.
        ''' </summary>
        Dim _RecursiveCall As Boolean = False
        Public Overrides Property NomineeStatusCode As Core.ICode
            Get
                Return MyBase.NomineeStatusCode
            End Get
            Set(value As Core.ICode)
                ' Codes are compared in upper case, so a value that differs from the current code
                ' only by case changes nothing.
                If Not (StringsEqual(MyBase.NomineeStatusCodeString.ToUpper(), value.Code.ToUpper())) Then
                    If (StringsEqual(MyBase.NomineeStatusCodeString, "AWARDED")) Then
                        If Not _RecursiveCall Then
                            InvalidNomineeStatusIssue.Assert(True, Me, "Recognition exists. Cannot change the Nominee Status.")
                        End If
                        _RecursiveCall = True
                        ' The rejected value is never stored; raising the notification lets bound
                        ' consumers read back the unchanged status.
                        Me.NotifyPropertyChanged("NomineeStatusCode")
                        _RecursiveCall = False
                    ElseIf (StringsEqual(value.Code.ToUpper(), "AWARDED")) Then
                        If Not _RecursiveCall Then
                            InvalidNomineeStatusIssue.Assert(True, Me, "Cannot change the Nominee Status to Awarded.")
                        End If
                        _RecursiveCall = True
                        Me.NotifyPropertyChanged("NomineeStatusCode")
                        _RecursiveCall = False
                    Else
                        ' The accepted status is copied to the Nominee, so the view and the
                        ' nominee agree. Both dates use the full server date-time, not just the
                        ' date.
                        MyBase.NomineeStatusCode = value
                        MyBase.NomineeStatusDate = [Global].App.ServerDateTime
                        Me.Nominee.NomineeStatusCode = value
                        Me.Nominee.NomineeStatusDate = [Global].App.ServerDateTime

                    End If

                End If


            End Set
        End Property

    End Class
End Namespace
