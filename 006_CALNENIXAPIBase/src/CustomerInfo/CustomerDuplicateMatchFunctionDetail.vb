' Defines one step of a duplicate match function. A step created inside a collection gets the next
' free sequence number among its parent's steps, and its table defaults to the address alias view.
' GetNextSequenceNumber checks the parent's type and GetMaxSequenceNumber scans the sibling steps.
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core


Namespace CustomerInfo
<Serializable()> Public Class CustomerDuplicateMatchFunctionDetail
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerDuplicateMatchFunctionDetail


#Region " Constructors "
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)

        ' Only this constructor assigns a sequence and a default table. Records built from a data
        ' row, a schema or serialized data keep whatever values they already carry.
        MyBase.MatchSeq = Me.GetNextSequenceNumber()
        MyBase.TableName = "CUS_ADDRESS_ALIAS_VW"     'GenericMatchFunction default table is address alias table.
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
#End Region

#Region " Methods "

    ''' <summary>
    ''' The result is one more than the highest existing MatchSeq, or 0 when the parent is missing,
    ''' is not a match function, or has no steps. For example, existing sequences 0, 2 and 5 give 6.
    ''' </summary>
    Private Function GetNextSequenceNumber() As Integer
        Dim nMaxSeq As Integer = -1
        If Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is ICustomerDuplicateMatchFunction Then
            Dim oCustomerMatchFunction As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction = Nothing
            oCustomerMatchFunction = DirectCast(Me.ParentObject, CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction)
            If oCustomerMatchFunction.Details.Count > 0 Then
                nMaxSeq = GetMaxSequenceNumber(oCustomerMatchFunction.Details)
            End If
        End If

        Return nMaxSeq + 1

    End Function

    ''' <summary>
    ''' The scan starts at -1, so sequences that are all negative still lead to a next value of 0.
    ''' For example, a single step at -3 leaves the maximum at -1.
    ''' </summary>
    Private Function GetMaxSequenceNumber(ByVal oCustomerMatchFunctionDetails As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctionDetails) As Integer
        Dim nMaxSequence As Integer = -1
        Dim oCustomerMatchFunctionDetail As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctionDetail
        For Each oCustomerMatchFunctionDetail In oCustomerMatchFunctionDetails
            If nMaxSequence < oCustomerMatchFunctionDetail.MatchSeq Then
                nMaxSequence = oCustomerMatchFunctionDetail.MatchSeq
            End If
        Next

        Return nMaxSequence

    End Function

#End Region

End Class

End Namespace
