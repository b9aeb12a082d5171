Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Generated.FundRaisingInfo

Namespace FundRaisingInfo
''' <summary>
''' Registrant detail for a fund raising event. Setting the event detail id also keeps
''' FundRaisingEventMasterId in step with that event.
''' </summary>
<Serializable()>
Public Class FundRaisingEventRegistrantDetail
    Inherits Generated.FundRaisingInfo.FundRaisingEventRegistrantDetail


#Region " Runtime Propertes "

    Public Overrides Property FundRaisingEventDetailId() As Int64
        Get
            Return (MyBase.FundRaisingEventDetailId)
        End Get
        Set(ByVal value As Int64)
            MyBase.FundRaisingEventDetailId = value
            '6.70 Bug 21679
            If FundRaisingEventDetailId > 0 AndAlso Not FundRaisingEventInfo Is Nothing Then
                ' The schema marks FundRaisingEventMasterId read-only on insert and update. It is
                ' unlocked only for this one assignment and locked again straight after, so other
                ' callers still cannot write it.
                Schema.PropertyInfo("FundRaisingEventMasterId").IsReadOnly.OnInsert = False
                Schema.PropertyInfo("FundRaisingEventMasterId").IsReadOnly.OnUpdate = False
                Me.FundRaisingEventMasterId = FundRaisingEventInfo.FundRaisingEventMasterId
                Schema.PropertyInfo("FundRaisingEventMasterId").IsReadOnly.OnInsert = True
                Schema.PropertyInfo("FundRaisingEventMasterId").IsReadOnly.OnUpdate = True
            Else
                ' A detail id of zero or less, or no loaded event info, clears the master id
                ' instead of leaving a value from an earlier event.
                SetNull("FundRaisingEventMasterId")
            End If
        End Set
    End Property

#End Region
#Region " Constructors "

    '-----------------------------------------------------------------------------------
    ''' <summary>
    ''' Default constructor for use when deserializing and for Null object setup.
    ''' </summary>
    '-----------------------------------------------------------------------------------
    Public Sub New(ByVal info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    '-----------------------------------------------------------------------------------
    ''' <summary>
    ''' Default constructor.
    ''' </summary>
    '-----------------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()
    End Sub

    '-----------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor used by CollectionBase to add new object to collection.
    ''' </summary>
    ''' <param name="Container">The containing Collection.</param>
    '-----------------------------------------------------------------------------------
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    '-----------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor used by CollectionBase.Fill() to add object to collection.
    ''' </summary>
    ''' <param name="Container">The containing Collection.</param>
    ''' <param name="Row">The DataRow from which to fill property data.</param>
    '-----------------------------------------------------------------------------------
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    '-----------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor used for Null Object setup.
    ''' </summary>
    ''' <param name="Schema">A ISchema instance used for Null Object setup.</param>
    '-----------------------------------------------------------------------------------
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

End Class

End Namespace
