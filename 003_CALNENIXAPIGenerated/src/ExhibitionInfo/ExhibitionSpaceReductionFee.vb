' Defines one exhibition space reduction fee record: a product id, an effective begin and end
' date, and a penalty percentage, plus read-only audit and concurrency fields and a read-only
' parent product. Every property reads and writes through the inherited Getter and Setter, keyed
' by the property name, so the base class holds the values. ContainerType tells the base which
' collection class holds these objects. PropertyDescriptors gives data-binding code a fixed column
' order.
Imports System.Runtime.Serialization
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ExhibitionInfo
    <Serializable()> _
    <System.ComponentModel.Description("Exhibition Space Reduction Fee")> _
    Public Class ExhibitionSpaceReductionFee
        Inherits BusinessObject
        Implements IExhibitionSpaceReductionFee

#Region " Constructors (Generated) "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(Container As IBusinessObjectCollection)
            ' Only a container is given, so Nothing is passed as the data row.
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType As Type
            Get
                ' The base class uses this to learn which collection class holds fee objects.
                Return GetType(ExhibitionSpaceReductionFees)
            End Get
        End Property

#End Region

#Region " Properties (Generated) "

        Public Overridable Property ProductId As Int64 Implements IExhibitionSpaceReductionFee.ProductId
            Get
                ' Getter returns an Object that CType converts. If it returns Nothing, VB turns
                ' that into 0 for Int64 and into the default Date for dates, rather than throwing.
                Return CType(Getter("ProductId"), Int64)
            End Get
            Set(Value As Int64)
                ' The string key must match the name used in Getter and in the PropertyDescriptors
                ' list, or the value is stored under a different entry.
                Setter("ProductId", Value)
            End Set
        End Property

        Public Overridable Property EffectiveBeginDate As Date Implements IExhibitionSpaceReductionFee.EffectiveBeginDate
            Get
                Return CType(Getter("EffectiveBeginDate"), Date)
            End Get
            Set(Value As Date)
                Setter("EffectiveBeginDate", Value)
            End Set
        End Property

        Public Overridable Property EffectiveEndDate As Date Implements IExhibitionSpaceReductionFee.EffectiveEndDate
            Get
                Return CType(Getter("EffectiveEndDate"), Date)
            End Get
            Set(Value As Date)
                Setter("EffectiveEndDate", Value)
            End Set
        End Property

        Public Overridable Property PenaltyPercentage As Decimal Implements IExhibitionSpaceReductionFee.PenaltyPercentage
            Get
                Return CType(Getter("PenaltyPercentage"), Decimal)
            End Get
            Set(Value As Decimal)
                Setter("PenaltyPercentage", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit and concurrency properties have getters only, so callers cannot change them
        ''' through this class.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements IExhibitionSpaceReductionFee.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As Date Implements IExhibitionSpaceReductionFee.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String Implements IExhibitionSpaceReductionFee.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As Date Implements IExhibitionSpaceReductionFee.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId As Int64 Implements IExhibitionSpaceReductionFee.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Int64)
            End Get
        End Property

#End Region

#Region " Parent Properties (Generated) "

        Public Overridable ReadOnly Property ProductInfo As Global.CALNENIX.API.ProductInfo.IProduct Implements IExhibitionSpaceReductionFee.ProductInfo
            Get
                ' The parent product is fetched through the same Getter by name. DirectCast passes
                ' Nothing through unchanged.
                Return DirectCast(Getter("ProductInfo"), Global.CALNENIX.API.ProductInfo.IProduct)
            End Get
        End Property

#End Region


        ''' <summary>
        ''' Shared and Shadows, so this hides any base PropertyDescriptors. It returns the
        ''' properties marked Bindable(True), taken from the API type mapped to the interface and
        ''' not from this class directly.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim props() As System.Attribute = {
                New System.ComponentModel.BindableAttribute(True)
            }
            Dim coll As System.ComponentModel.PropertyDescriptorCollection
            ' A VB array bound of 8 gives nine slots, indexes 0 to 8, one for each name below.
            Dim names(8) As String

            names(0) = "ProductId"
            names(1) = "EffectiveBeginDate"
            names(2) = "EffectiveEndDate"
            names(3) = "PenaltyPercentage"
            names(4) = "AddedBy"
            names(5) = "AddedOn"
            names(6) = "ChangedBy"
            names(7) = "ChangedOn"
            names(8) = "ConcurrencyId"

            coll = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IExhibitionSpaceReductionFee)), props)
            ' PropertyDescriptorCollection.Sort(names) puts these nine properties first, in this
            ' order. Any other returned property follows, sorted by name.
            Return coll.Sort(names)
        End Function

    End Class

End Namespace
