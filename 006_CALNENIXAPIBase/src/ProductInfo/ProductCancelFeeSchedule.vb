Imports CALNENIX.Common
Imports CALNENIX.API.Generated
Imports CALNENIX.API.ProductInfo
Imports System.Runtime.Serialization
Imports System.Data
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core

Namespace ProductInfo
    ''' <summary>
    ''' Named set of cancel fee tiers that fee rows point to through ScheduleId.
    ''' </summary>
    <Serializable()>
    Public Class ProductCancelFeeSchedule
        Inherits CALNENIX.API.Generated.ProductInfo.ProductCancelFeeSchedule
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
        Public Overrides ReadOnly Property CanDelete As Boolean
            Get
                'Logic is that we can't delete cancel fee schedule if we have any ProductScheduleDateInfo records attached to it via ScheduleId.
                Return MyBase.CanDelete AndAlso Me.ProductScheduleInfo.Count = 0
            End Get
        End Property
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' The basis code is locked once any schedule info uses this schedule. It is set only
            ' at fill, so links added later do not lock it until the next fill.
            [ReadOnly]("CancelFeeBasisCode") = Me.ProductScheduleInfo.Count > 0
        End Sub
    End Class
End Namespace
