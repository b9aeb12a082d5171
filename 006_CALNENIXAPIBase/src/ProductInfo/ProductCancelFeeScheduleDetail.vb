Imports CALNENIX.Common
Imports CALNENIX.API.Generated
Imports CALNENIX.API.ProductInfo
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Data
Imports System.Linq
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Namespace ProductInfo
    ''' <summary>
    ''' One tier of a cancel fee schedule, holding either a percentage or an amount.
    ''' </summary>
    <Serializable()>
    Public Class ProductCancelFeeScheduleDetail
        Inherits CALNENIX.API.Generated.ProductInfo.ProductCancelFeeScheduleDetail
        ''' <summary>
        ''' Allows this business object to be serialized
        ''' </summary>
        '''<param name="info">information for serialization</param>
        '''<param name="context">streaming context</param>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' This constructor defines a new 'empty' business object. It is
        ''' equivilent to a traditional object such as New MyClass.        
        ''' </summary>
        ''' <param name="Container">Collection that this object will be contained within</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        '''   This constructor creates an existing business object based on
        '''   the column values in the DataRow.  It is used by the data
        '''   collection object as it fetches rows from the database.
        ''' </summary>
        ''' <param name="Container">The data collection into which this object is being placed.</param>
        ''' <param name="Row">The data row containing the column values that
        '''                   populate the newly created object.</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        ''' <summary>
        ''' Used by SCME to create new instance of the object
        ''' </summary>
        ''' <param name="Schema">Schema used to store data</param>
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            SetFieldsReadonly()
            ' A new tier starts one unit past the highest MaximumUnitsToBasisDate in its schedule.
            ' For example, tiers ending at 10 and 30 give 31; with no tiers the start is 1.
            Me.MinimumUnitsFromBasisDate = CDec(GetDefaultMinUnitsFromBasisDate())
        End Sub


        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            SetFieldsReadonly()
        End Sub

        Public Overrides Property CancelPCT As Decimal
            Get
                Return MyBase.CancelPCT
            End Get
            Set(value As Decimal)
                ' Clears the amount through its own setter. That call does not come back here only
                ' because 0 is not positive.
                MyBase.CancelPCT = value
                If MyBase.CancelPCT > 0 Then
                    Me.CancelAmount = 0
                End If
                SetFieldsReadonly()
            End Set
        End Property

        Public Overrides Property CancelAmount As Decimal
            Get
                Return MyBase.CancelAmount
            End Get
            Set(value As Decimal)
                MyBase.CancelAmount = value
                If MyBase.CancelAmount > 0 Then
                    Me.CancelPCT = 0
                End If
                SetFieldsReadonly()
            End Set
        End Property

        ''' <summary>
        ''' A positive value locks the other field. When both are zero, both stay editable.
        ''' </summary>
        Private Sub SetFieldsReadonly()
            [ReadOnly]("CancelAmount") = Me.CancelPCT > 0
            [ReadOnly]("CancelPCT") = Me.CancelAmount > 0
        End Sub

        Private Function GetDefaultMinUnitsFromBasisDate() As Integer
            Dim MinUnitsFromBasisDate As Integer = 1
            ' Sorted in descending order, so item 0 holds the largest maximum.
            Dim sortedScheduleDetails As List(Of IBusinessObject) = Me.MasterScheduleInfo.ScheduleDetail.GetSortedList("MaximumUnitsToBasisDate", ListSortDirection.Descending)
            If Not sortedScheduleDetails Is Nothing AndAlso sortedScheduleDetails.Count > 0 Then
                ' Convert.ToInt32 rounds a decimal to the nearest whole number, with ties going to
                ' even. For example, 10.5 + 1 becomes 12.
                MinUnitsFromBasisDate = Convert.ToInt32(CType(sortedScheduleDetails.Item(0), IProductCancelFeeScheduleDetail).MaximumUnitsToBasisDate + 1)
            End If
            Return MinUnitsFromBasisDate
        End Function

    End Class
End Namespace
