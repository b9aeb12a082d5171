Imports CALNENIX.API.Core

Namespace AccountingInfo
<Serializable()>
Public Class ARReceiptTypes
    Inherits CALNENIX.API.Generated.AccountingInfo.ARReceiptTypes

    Private _CreditCardInterface As CALNENIX.API.Core.ICCProcessingInterface


    ''' <summary>
    ''' Deserialization calls this constructor.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                   ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub


    Public Overrides ReadOnly Property CCProcessingInterface As ICCProcessingInterface
        Get
            ' The interface is created on first use and then reused by this collection.
            If _CreditCardInterface Is Nothing Then
                _CreditCardInterface = New CALNENIX.API.Core.CCProcessingInterface()
            End If

            Return _CreditCardInterface
        End Get
    End Property

    Protected Overrides Function Validate() As Boolean
        'BR21274 - Remove the Cache for ARRececipttypes so that new data is brought back after validation has been done
        Global.App.CodeCache.Clear("ReceiptTypeList")
        'BR21274 - Remove the validation message once all Default FOr web Payment flag and default flag are set on other receipt records
        If ValidationIssues.Count > 0 Then

            ' Walks the issues from last to first, so removing one never shifts the index of an
            ' issue still to be checked.
            For intCount As Int16 = ValidationIssues.Count - 1 To 0 Step -1
                If TypeOf (ValidationIssues(intCount)) Is DefaultFlagAlreadyExistIssue OrElse
                TypeOf (ValidationIssues(intCount)) Is DefaultForWebFlagAlreadyExistIssue Then
                    ValidationIssues.Remove(ValidationIssues(intCount).Key)
                End If
            Next
        End If

        Return MyBase.Validate()
    End Function
    ''' <summary>Determines which receipt types are valid for the given card number.</summary>
    ''' <param name="CreditCardNumber">Credit card number.</param>
    ''' <returns>Array of receipt type codes that are applicable for the given credit card.</returns>
    Public Overrides Function GetValidReceiptTypesForCreditCard(ByVal CreditCardNumber As String) As String()

        Dim receiptTypes As String = String.Empty

        ' Only active card receipt types that are available somewhere and have at least one cash
        ' account are tested against the card number.
        Dim myReceiptTypes = (From x As CALNENIX.API.AccountingInfo.IARReceiptType In Items
                                  Where x.ActiveFlag AndAlso x.AvailabilityString <> "NONE" AndAlso x.CreditCardReceiptFlag AndAlso x.GLCashAccounts.Count > 0
                                  Select x).ToArray

        For Each ReceiptType As CALNENIX.API.AccountingInfo.IARReceiptType In myReceiptTypes
            If ReceiptType.IsCreditCardNumberValidForReceiptType(CreditCardNumber) Then
                receiptTypes = String.Format("{0}{1},", receiptTypes, ReceiptType.ReceiptTypeCode)
            End If
        Next

        ' Each matching code is written with a trailing comma. RemoveEmptyEntries drops the empty
        ' piece after the last one, so "A,B," becomes {"A","B"}, and no matches gives an empty
        ' array.
        Return receiptTypes.Split({","}, StringSplitOptions.RemoveEmptyEntries)

    End Function

End Class
End Namespace
