' Derives the change in booth size for an exhibition booth history entry from its old and new
' square units.
Namespace OrderInfo

    <Serializable()> _
        Public Class OrderExhibitionBoothHistory
        Inherits CALNENIX.API.Generated.OrderInfo.OrderExhibitionBoothHistory

#Region " Constructors "

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub 'New

        Public Sub New()
            MyBase.New()
        End Sub 'New

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub 'New

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub 'New

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

        Public Overrides ReadOnly Property SizeChange() As Decimal
            Get
                ' A new size of 0 or less counts as no change and gives 0; otherwise the
                ' difference can be negative, so 150 new after 200 old gives -50.
                If MyBase.NewSquareUnits > 0 Then
                    Return MyBase.NewSquareUnits - MyBase.SquareUnits
                Else
                    Return (0)
                End If
            End Get
        End Property

    End Class
End Namespace
