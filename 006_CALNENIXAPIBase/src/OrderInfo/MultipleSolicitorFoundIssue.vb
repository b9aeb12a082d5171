' Error issue requiring a response, raised when more than one solicitor is assigned to an order
' detail. It stores the team ids it was raised with and holds a settable solicitor id for the
' chosen one. Add attaches it at most once per key.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
    <Serializable()> Public Class MultipleSolicitorFoundIssue : Inherits CALNENIX.API.Core.Validation.IssueBase

        Private _TeamIds As String = ""
        ''' <summary>
        ''' Starts empty and is set only from outside the class.
        ''' </summary>
        Private _SolicitorIdToBeUsed As String = ""

        Public Sub New(ByVal BusinessObject As CALNENIX.API.OrderInfo.IOrderDetail, ByVal pstrTeamIds As String, Optional ByVal strMessage As String = "")
            ' A null or empty strMessage falls back to the standard "Multiple Solicitors assigned
            ' issue." text.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, True, If(String.IsNullOrEmpty(strMessage), "Multiple Solicitors assigned issue.", strMessage))
            _TeamIds = pstrTeamIds
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.OrderInfo.IOrderDetail) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(MultipleSolicitorFoundIssue).FullName)
        End Function
        ''' <summary>
        ''' This class has no Assert, so it only ever adds the issue. Nothing is added when the
        ''' collection already holds the key from GetKey.
        ''' </summary>
        Public Shared Sub Add(ByVal oBusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal pstrTeamIds As String, ByVal strMessage As String)
            Dim oIssue As MultipleSolicitorFoundIssue = Nothing
            Dim bIssueExists As Boolean = False

            ' Because the key is checked first, a repeated Add keeps the earlier issue with its
            ' original team ids and message.
            If oBusinessObject.ValidationIssues.Contains(GetKey(oBusinessObject)) Then
                bIssueExists = True
            Else
                oIssue = New MultipleSolicitorFoundIssue(oBusinessObject, pstrTeamIds, strMessage)
            End If

            If bIssueExists = False Then
                ' oIssue is non-null here, since it is built in the same branch that leaves
                ' bIssueExists False.
                oBusinessObject.ValidationIssues.Add(oIssue)
            End If
        End Sub
        Public ReadOnly Property TeamIds() As String
            Get
                Return _TeamIds
            End Get
        End Property
        Public Property SolicitorIdToBeUsed() As String
            Get
                Return _SolicitorIdToBeUsed
            End Get
            Set(ByVal Value As String)
                _SolicitorIdToBeUsed = Value
            End Set
        End Property
    End Class

End Namespace
