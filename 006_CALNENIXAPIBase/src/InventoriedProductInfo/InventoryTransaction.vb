Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Generated.InventoriedProductInfo
Namespace InventoriedProductInfo
    ''' <summary>
    ''' Pseudo-code to derive customizations to the base class.
    ''' <para>
    ''' The developer can place code anywhere in this class.
    ''' However, it is recommended that developers define their customizations and aliases
    ''' in this class before dealing with the base class.
    ''' </para>
    ''' <para>
    ''' It is the developer's responsibility to place this comment
    ''' in this class.
    ''' </para>
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    Public Class InventoryTransaction
        Inherits CALNENIX.API.Generated.InventoriedProductInfo.InventoryTransaction

        ''' <summary>
        ''' Deserialization constructor; only the base class restores state.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Gets the new total inventory quantity after the transaction happens.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property NewTotalInventoryQuantity() As Long
            Get
                ' Quantity after applying this transaction; a negative transaction quantity lowers
                ' the total. Example: current 100 and transaction -15 give 85.
                Return CurrentTotalInventoryQuantity + TransactionQuantity
            End Get
        End Property

    End Class
End Namespace
