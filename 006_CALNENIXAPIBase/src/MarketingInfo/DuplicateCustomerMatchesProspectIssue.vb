Imports CALNENIX.API.MarketingInfo


Namespace MarketingInfo
    <Serializable()>
    Partial Public Class DuplicateCustomerMatchesProspectIssue
        Inherits Core.Validation.YesNoIssue

        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal DuplicateCustomerIds As String, ByVal Message As String)
            MyBase.New(BusinessObject, String.Empty)
            _DuplicateCustomerIds = DuplicateCustomerIds
            Me.Message = Message
        End Sub
        ''' <summary>
        ''' This field holds the duplicate CustomerIds 
        ''' </summary>
        ''' <remarks>This will be string format with customerIDs seperated by delimeter.</remarks>
        Private _DuplicateCustomerIds As String
        Private _CutomerIdToBeUsed As String
        Private _CheckDuplicateHousehold As Boolean

        ''' <summary>
        ''' This function generates key for the issue object for a prospect
        ''' </summary>
        ''' <param name="BusinessObject"></param>
        ''' <returns>string</returns>
        ''' <remarks></remarks>
        Overloads Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            ' Same "<Guid>:<full type name>:" shape as the other issue keys. It is built from the
            ' business object's Guid.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateCustomerMatchesProspectIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds issue object to the ValidationIssues collection if it does not already exist
        ''' </summary>
        ''' <param name="oBusinessObject"></param>
        ''' <param name="pstrDupCustomerIds"></param>
        ''' <param name="strMessage"></param>
        ''' <remarks></remarks>
        Public Overloads Shared Sub Add(ByVal oBusinessObject As Core.IBusinessObject, ByVal pstrDupCustomerIds As String, ByVal strMessage As String)
            Dim pblnExists As Boolean
            Dim objIssue As DuplicateCustomerMatchesProspectIssue = Nothing
            ' Existence is tested by GetKey. When the key is present nothing is created, so the
            ' stored customer ids and message stay as they were.
            If oBusinessObject.ValidationIssues.Contains(GetKey(oBusinessObject)) Then
                pblnExists = True
            Else
                objIssue = New DuplicateCustomerMatchesProspectIssue(oBusinessObject, pstrDupCustomerIds, strMessage)
            End If
            ' objIssue is only non-Nothing on this path, because it is created in the Else branch
            ' above.
            If Not pblnExists Then oBusinessObject.ValidationIssues.Add(objIssue)
        End Sub

        Public ReadOnly Property DuplicateCustomerIds() As String
            Get
                Return _DuplicateCustomerIds
            End Get
        End Property

        Public ReadOnly Property CheckDuplicateHousehold() As Boolean
            Get
                Return _CheckDuplicateHousehold
            End Get
        End Property

    End Class
End Namespace
