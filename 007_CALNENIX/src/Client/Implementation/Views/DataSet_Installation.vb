Imports System.Runtime.Serialization

Namespace Client.Implementation.Views
  ''' <summary>
  ''' The installation a seat belongs to, as the installation database gives it: one row in the
  ''' Installation table.
  ''' </summary>
  <Serializable()>
  Public Class DataSet_Installation
    Inherits DataSet

    Public Sub New()
      MyBase.New("DataSet_Installation")
      Dim table As DataTable = Tables.Add("Installation")
      For Each column As String In {"AssociationName", "EnvironmentName", "AppTypeName", "VersionName", "DatabaseName", "Login"}
        table.Columns.Add(column, GetType(String))
      Next
    End Sub

    Protected Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public ReadOnly Property Installation As DataTable
      Get
        Return Tables("Installation")
      End Get
    End Property
  End Class
End Namespace
