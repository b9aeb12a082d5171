Imports CALNENIX.API.Core
Imports CALNENIX.API.ReportingInfo
Namespace ReportingInfo
    ''' <summary>
    ''' Represents properties and methods for the APPLICATION_FILE table.
    ''' </summary>
    <Serializable> _
    Public Class ReportingApplicationFile
        Inherits CALNENIX.API.Generated.ReportingInfo.ReportingApplicationFile

#Region "  Constructors "

        ''' <summary>
        ''' The constructor for deserialization.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        ''' <summary>
        ''' Instantiates the object.
        ''' </summary>
        ''' <remarks>For use in Win Forms.</remarks>
        Public Sub New()
            'Nothing required here
        End Sub
        ''' <summary>
        ''' Instantiates the object.
        ''' </summary>
        ''' <param name="Container">Container class reference.</param> 
        ''' <remarks>For use in Win Forms.</remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
            'Nothing required here
        End Sub
        ''' <summary>
        ''' Instantiates the object.
        ''' </summary>
        ''' <param name="Container">Container class reference.</param>
        ''' <param name="Row">Data fields to be loaded into the object.</param> 
        ''' <remarks>For use in Win Forms.</remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
            'Nothing required here
        End Sub
        ''' <summary>
        ''' Instantiates the object.
        ''' </summary>
        ''' <param name="Schema">Container class reference.</param>
        ''' <remarks>For use in Web Forms.</remarks>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
            'Nothing required here
        End Sub

#End Region

#Region "  Methods "
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' The new file gets the next free sequence once the base row exists.
            Me.FileSeq = DefaultFileSequence
        End Sub

#End Region

#Region "  Properties "
        ''' <summary>
        ''' One more than the highest FileSeq among this application's files, so files 1, 2 and 5
        ''' give 6. The result is 1 when there is no ApplicationInfo or no sorted list.
        ''' </summary>
        Private ReadOnly Property DefaultFileSequence() As Integer
            Get
                Dim intFileSeq As Integer = 1
                If Me.ApplicationInfo IsNot Nothing Then
                    Dim colApplicationFiles As Generic.List(Of IBusinessObject) = _
                    Me.ApplicationInfo.ApplicationFiles.GetSortedList("FileSeq", ComponentModel.ListSortDirection.Descending)
                    If colApplicationFiles IsNot Nothing Then
                        intFileSeq = CType(colApplicationFiles(0), IReportingApplicationFile).FileSeq + 1
                    End If
                End If
                Return intFileSeq
            End Get

        End Property
#End Region

    End Class
End Namespace
