Imports CALNENIX.API.Core

Namespace TranscriptInfo
''' <summary>
''' Adds no behaviour of its own. The constructors pass through so the object can be built from
''' serialization, a collection, a data row or a schema.
''' </summary>
<Serializable()> _
Public Class TranscriptCustomerControl
    Inherits Generated.TranscriptInfo.TranscriptCustomerControl
#Region "Constructors"
    ''' <summary>
    ''' This constructor is needed for creating child objects from serialization
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' This constructor is needed for creating child objects from the owner object, using the add method of the collection.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    ''' <summary>
    ''' This constructor is needed when an object is loaded from data.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' This constructor is needed when creating a business object outside of a collection.
    ''' Always use Parent Name as "Nothing" when creating a stand-alone object
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub
#End Region
End Class
End Namespace
