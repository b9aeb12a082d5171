' Fills three lookups of stored procedure names, one each for cleanup, notification and
' post-processing, each from its own database procedure. Every FillList runs its procedure through
' NotificationCommon.ExecuteDataset. It turns the first column of the first result table into a
' code list whose code and description are the same text. It then stores that list in the
' application code cache under the instance's HashKey, bypassing the inherited Fill.
Imports System
Imports CALNENIX.DataAccess
Imports CALNENIX.Common
Imports CALNENIX.SQLObjects
Imports System.Data
Imports System.Data.SqlClient

Namespace API.Core

''' <summary>
''' Lists the names returned by the cleanup procedure.
''' </summary>
Public Class Cleanup_Procedures
    Inherits Code

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub
    Protected Overrides Sub FillList()

        Dim rsSource As DataSet = Nothing
        Dim rColumn As Int32

        Dim oListOfValues As CodeList = Nothing

        Try

            rsSource = Nothing
            oListOfValues = New CodeList

            ' The procedure has to return at least one result table, because the first table is
            ' read directly.
            rsSource = NotificationCommon.ExecuteDataset("[dbo].[usp_NTS_NOTIFICATION_GET_CLEANUP_PROCS]")

            If rsSource IsNot Nothing Then

                ' Rows are read in result order, so the list keeps the order in which the
                ' procedure returns them.
                For rColumn = 0 To rsSource.Tables(0).Rows.Count - 1

                    With rsSource.Tables(0)

                        ' Null names are skipped. Each remaining value serves as both the code and
                        ' the description, so a name X shows as X.
                        If Not Convert.IsDBNull(.Rows(rColumn).Item(0)) Then
                            oListOfValues.Add(CStr(.Rows(rColumn).Item(0)), CStr(.Rows(rColumn).Item(0)))
                        End If

                    End With

                Next

            End If

            If oListOfValues IsNot Nothing Then
                ' The list is stored even when it is empty, so an empty result still caches an
                ' empty list under this key.
                [Global].App.CodeCache.Store(Me.HashKey, oListOfValues)
            End If

        Catch ex As Exception
            Throw ex
        Finally
        End Try

    End Sub

End Class

''' <summary>
''' Follows the same steps as Cleanup_Procedures, reading the notification procedure list instead.
''' </summary>
Public Class Notification_Procedures
    Inherits Code

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub
    Protected Overrides Sub FillList()

        Dim rsSource As DataSet = Nothing
        Dim rColumn As Int32

        Dim oListOfValues As CodeList = Nothing

        Try

            rsSource = Nothing
            oListOfValues = New CodeList

            rsSource = NotificationCommon.ExecuteDataset("[dbo].[usp_NTS_NOTIFICATION_GET_NOTIFICATION_PROCS]")

            If rsSource IsNot Nothing Then

                For rColumn = 0 To rsSource.Tables(0).Rows.Count - 1

                    With rsSource.Tables(0)

                        If Not Convert.IsDBNull(.Rows(rColumn).Item(0)) Then
                            oListOfValues.Add(CStr(.Rows(rColumn).Item(0)), CStr(.Rows(rColumn).Item(0)))
                        End If

                    End With

                Next

            End If

            If oListOfValues IsNot Nothing Then
                [Global].App.CodeCache.Store(Me.HashKey, oListOfValues)
            End If

        Catch ex As Exception
            Throw ex
        Finally
        End Try

    End Sub

End Class

''' <summary>
''' Follows the same steps again, reading the post-process procedure list.
''' </summary>
Public Class Notification_PostProcess_Procedures
    Inherits Code

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub
    Protected Overrides Sub FillList()

        Dim rsSource As DataSet = Nothing
        Dim rColumn As Int32

        Dim oListOfValues As CodeList = Nothing

        Try

            rsSource = Nothing
            oListOfValues = New CodeList

            ' Only the procedure name differs between the three classes, so any change to the
            ' loading steps has to be repeated in all three.
            rsSource = NotificationCommon.ExecuteDataset("[dbo].[usp_NTS_NOTIFICATION_GET_POST_PROCESS_PROCS]")

            If rsSource IsNot Nothing Then

                For rColumn = 0 To rsSource.Tables(0).Rows.Count - 1

                    With rsSource.Tables(0)

                        If Not Convert.IsDBNull(.Rows(rColumn).Item(0)) Then
                            oListOfValues.Add(CStr(.Rows(rColumn).Item(0)), CStr(.Rows(rColumn).Item(0)))
                        End If

                    End With

                Next

            End If

            If oListOfValues IsNot Nothing Then
                [Global].App.CodeCache.Store(Me.HashKey, oListOfValues)
            End If

        Catch ex As Exception
            Throw ex
        Finally
        End Try

    End Sub

End Class

End Namespace
