' Finds the installation element by its four names and copies it into a one-row
' DataSet_Installation: each column of the Installation table takes the attribute of the same
' name, so the table's columns decide what is returned. An unknown installation fails in
' FindInstallation instead of giving an empty table.
Imports System.Xml

Namespace Server.ResourceStorage.InstallationDatabase
  ''' <summary>
  ''' Answers a ClientInstallationInfoRequest with the configured installation of those names.
  ''' </summary>
  Public Class ClientInstallationInfoProcessor
    Implements Messaging.ISynchronousMessageProcessor

    Public Function ProcessSync(message As Messaging.IMessage) As Messaging.IMessage Implements Messaging.ISynchronousMessageProcessor.ProcessSync
      Dim request As ClientInstallationInfoRequest = CType(message, ClientInstallationInfoRequest)
      Dim installation As XmlElement = InstallationRegistry.FindInstallation(request.AssociationName, request.EnvironmentName, request.AppTypeName, request.VersionName)
      Dim info As New Client.Implementation.Views.DataSet_Installation
      Dim row As DataRow = info.Installation.NewRow()
      For Each column As DataColumn In info.Installation.Columns
        ' A missing attribute gives an empty string, not DBNull.
        row(column) = installation.GetAttribute(column.ColumnName)
      Next
      info.Installation.Rows.Add(row)
      Return New ClientInstallationInfoResponse With {.InstallationInfo = info}
    End Function
  End Class
End Namespace
