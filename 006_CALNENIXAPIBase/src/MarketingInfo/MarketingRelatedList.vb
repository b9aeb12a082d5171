' Gives a related-list entry the description, record count and department of its linked marketing
' list whenever MarketingListInfo returns one, and falls back to the values stored in the base
' object when it does not. Setting RelatedListCode copies the linked list's description and
' uploaded-record count into those stored values, so the fallbacks reflect the list found at that
' moment.
Imports System.Runtime.Serialization

Namespace MarketingInfo
    ''' <summary>
    ''' Propeties Description ,RecordCount ,DepartmentCode are implemented.
    ''' </summary>
    ''' <remarks></remarks>

    <Serializable()>
    Public Class MarketingRelatedList
        Inherits Generated.MarketingInfo.MarketingRelatedList

#Region "Constructors, destructors, and data providers"

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

        Public Overrides Property Description() As String
            Set(ByVal value As String)
                MyBase.Description = value
            End Set
            Get
                ' The linked list wins while it is present, so a Description assigned through the
                ' setter only shows when no list is found.
                If Me.MarketingListInfo IsNot Nothing Then Return Me.MarketingListInfo.Description
                Return MyBase.Description
            End Get

        End Property

        Public Overrides Property RecordCount() As Long
            Set(ByVal value As Long)
                MyBase.RecordCount = value
            End Set
            Get
                If Me.MarketingListInfo IsNot Nothing Then Return Me.MarketingListInfo.RecordsUploaded
                Return MyBase.RecordCount
            End Get
        End Property

        Public Overrides Property RelatedListCode() As String
            Set(ByVal value As String)
                MyBase.RelatedListCode = value
                ' MarketingListInfo is read after the new code is stored in the base. With no
                ' list, the stored description becomes Nothing and the count becomes 0, which
                ' clears values copied for an earlier code.
                Dim listInfo As CALNENIX.API.MarketingInfo.IMarketingListMaster = Me.MarketingListInfo
                Me.Description = If(listInfo Is Nothing, Nothing, listInfo.Description)
                Me.RecordCount = If(listInfo Is Nothing, 0, listInfo.RecordsUploaded)
            End Set
            Get
                Return MyBase.RelatedListCode
            End Get
        End Property

        Public Overrides ReadOnly Property Department() As String
            Get
                ' Returns String.Empty, never Nothing, when the list is missing or
                ' DepartmentCodeString is empty. DepartmentCode is read only once both checks
                ' pass.
                If Me.MarketingListInfo IsNot Nothing AndAlso Not String.IsNullOrEmpty(Me.MarketingListInfo.DepartmentCodeString) Then
                    Return Me.MarketingListInfo.DepartmentCode.Description
                End If
                Return String.Empty
            End Get
        End Property

    End Class

End Namespace
