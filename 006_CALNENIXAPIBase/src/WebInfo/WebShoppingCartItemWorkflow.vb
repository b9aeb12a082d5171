' A WebShoppingCartItemWorkflow business object that passes every constructor straight to its
' generated base and adds one accessor for the raw workflow_data column of its source row.
Imports CALNENIX.API.Core

Namespace WebInfo
<Serializable()> _
Public Class WebShoppingCartItemWorkflow
    Inherits CALNENIX.API.Generated.WebInfo.WebShoppingCartItemWorkflow

#Region "Constructors"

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
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

    ''' <summary>
    ''' Returns the column as a byte array. It returns Nothing when there is no source row or the
    ''' column holds DBNull.
    ''' </summary>
    Public Function GetWorkflowData() As Byte()
        If SourceRow IsNot Nothing AndAlso SourceRow("workflow_data") IsNot DBNull.Value Then
            Return CType(SourceRow("workflow_data"), Byte())
        End If
        Return Nothing
    End Function
End Class
End Namespace
