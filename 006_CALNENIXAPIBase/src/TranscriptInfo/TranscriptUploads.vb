Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace TranscriptInfo
<Serializable()> _
Public Class TranscriptUploads
    Inherits Generated.TranscriptInfo.TranscriptUploads

#Region "Constructors"
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    ' <summary>
    ' allow creating collection objects directly from the customer object.
    ' </summary>
    ' <remarks></remarks>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ' <summary>
    ' allow creating collection objects from a datarowview.
    ' </summary>
    ' <remarks></remarks>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' New rows must be numbered before the base save writes them.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        SetTempNextSequenceNumber()
        Return MyBase.Save()
    End Function

#End Region

#Region "Private Functions"

    ''' <summary>
    ''' Sets the Next Sequence Number After First Object
    ''' </summary>
    Private Sub SetTempNextSequenceNumber()
        '********************************************************************
        '* START: In here we are also updating the sequence number manualy
        '* as the OMS Logic does not update the number
        '* (Fix for OMS Issue #2326)
        '********************************************************************
        For i As Long = 0 To Me.Count - 1
            ' Only New rows are numbered, and the number comes from the row's position in the
            ' collection: index i gets i + 1, so the third row gets 3. Rows already saved keep
            ' their numbers.
            If Me(i).ObjectState = BusinessObjectState.[New] Then
                ' Both branches give i + 1; index 0 gets 1.
                If i > 0 Then
                    Me(i).SequenceNumber = i + 1
                Else
                    Me(i).SequenceNumber = 1
                End If
            End If
        Next
        '********************************************************************
        '* END: In here we are also updating the sequence number manualy
        ' * as the OMS Logic does not update the number
        '* (Fix for OMS Issue #2326)
        '********************************************************************
    End Sub

#End Region

End Class
End Namespace
