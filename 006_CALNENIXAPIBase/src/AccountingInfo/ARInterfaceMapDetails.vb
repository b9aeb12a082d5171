' Keeps interface map details ordered and numbered per record type. Fill sorts by record type code
' and then field order. RemoveItem renumbers the remaining fields of the removed item's record
' type so their FieldOrder values run from 1 without gaps.
Imports CALNENIX.API.Core

Namespace AccountingInfo
    <Serializable()>
    Public Class ARInterfaceMapDetails
        Inherits Generated.AccountingInfo.ARInterfaceMapDetails

#Region "Methods"
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.new(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.new(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' The sort is applied after the base fill and replaces earlier sort properties, so every
        ''' fill, including appends, ends sorted by record type and then field order.
        ''' </summary>
        Public Overrides Sub Fill(ByVal IgnoreContext As Boolean, ByVal ForceFromDatabase As Boolean, Optional ByVal Append As Boolean = False)
            Dim DefaultSort(1) As ISortPropertyInfo
            DefaultSort(0) = New SortPropertyInfo("RecordTypeCode", Enumerations.SortDirection.Ascending)
            DefaultSort(1) = New SortPropertyInfo("FieldOrder", Enumerations.SortDirection.Ascending)
            MyBase.Fill(IgnoreContext, ForceFromDatabase, Append)
            Me.SortProperties.Clear()
            Me.Sort(DefaultSort)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            ' The record type is captured before the base removal, because the item is no longer
            ' in the list afterwards.
            Dim oObj As CALNENIX.API.AccountingInfo.IARInterfaceMapDetail = Me.Item(index)
            Dim oRecordTypeCodeString As String

            With oObj
                oRecordTypeCodeString = .RecordTypeCodeString
                MyBase.RemoveItem(index)
            End With

            ResetSortOrder(oRecordTypeCodeString)

        End Sub

        ''' <summary>
        ''' Numbers matching items by their current list position. For example, fields 1, 2 and 3 of
        ''' type A with 2 removed become 1 and 2; other record types are untouched.
        ''' </summary>
        Private Sub ResetSortOrder(ByVal ExistingRecordType As String)
            Dim i As Integer
            Dim NextSortOder As Integer = 1
            If Me.Count > 0 Then
                For i = 0 To Me.Count - 1
                    With Me.Item(i)
                        If ExistingRecordType = .RecordTypeCodeString Then
                            .FieldOrder = NextSortOder
                            NextSortOder = NextSortOder + 1
                        End If
                    End With
                Next
            End If

        End Sub


#End Region

    End Class


End Namespace
