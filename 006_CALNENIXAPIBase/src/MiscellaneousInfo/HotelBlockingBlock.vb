' Gives each new hotel blocking block its BLOCK_ID when its unsaved row is built, by drawing the
' next number from the application's numbering; the constructors only pass through to the
' generated base class.
Option Strict On
Option Explicit On

Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.SqlObjects

Namespace MiscellaneousInfo

    <Serializable()> _
     Partial Public Class HotelBlockingBlock
        Inherits CALNENIX.API.Generated.MiscellaneousInfo.HotelBlockingBlock

#Region "Constructors"

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region "Properties"


#End Region


#Region "Methods"

        ''' <summary>
        ''' Builds the unsaved row
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()

            ' The counter is keyed by the source row's table name plus "BLOCK_ID". The numeric
            ' result is converted with CStr because BlockId is a String under Option Strict.
            BlockId = CStr(App.NextNumber(SourceRow.Table.TableName, "BLOCK_ID"))

        End Sub

#End Region

    End Class

End Namespace
