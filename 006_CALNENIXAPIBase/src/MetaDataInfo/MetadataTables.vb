' Extends the generated MetadataTables collection so that Fill loads only rows whose
' submitted_flag is 'N' and saving first prepares each newly added table. For each added item, the
' BeforeSave handler creates reference columns, then system columns, then submits the item.
Imports CALNENIX.API.Core
Imports CALNENIX.API.MetaDataInfo
Imports CALNENIX.Enumerations

Namespace MetaDataInfo
    <Serializable()> 
    Public Class MetadataTables
        Inherits CALNENIX.API.Generated.MetaDataInfo.MetadataTables

#Region "Constructors"
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
#End Region

        ''' <summary>
        ''' Items in any state other than Added are skipped, and Cancel is left untouched here.
        ''' </summary>
        Private Sub MetadataTables_BeforeSave(ByRef Cancel As Boolean) Handles MyBase.BeforeSave
            For Each oItem As IMetadataTable In Me
                With oItem
                    If .ObjectState = BusinessObjectState.Added Then
                        .CreateReferenceColumns()
                        .CreateSystemColumns()
                        .Submit()
                    End If
                End With
            Next
        End Sub

        Public Overrides Sub Fill()
            ' The filter is added before MyBase.Fill runs so that the base load applies it.
            Filter.Add(New FilterItem("submitted_flag = 'N'"))
            MyBase.Fill()
        End Sub

    End Class

End Namespace
