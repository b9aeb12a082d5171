Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Generated.FundRaisingInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo

    ''' <summary>
    ''' Comment on a cultivation plan. Each new comment gets a CommentSeq one above the highest one
    ''' already in its container.
    ''' </summary>
    <Serializable()> _
    Public Class FundRaisingProspectMovesPlanComment
        Inherits Global.CALNENIX.API.Generated.FundRaisingInfo.FundRaisingProspectMovesPlanComment

#Region "Contructor"

        ''' <summary>
        ''' Initializes an instance of this class
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Creates an emtpy Comment object. Can be used both for saved (when
        ''' loading from database) and unsaved (when adding new comment by user) comments
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates Comment object. This constructor is used when filling collection.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Creates Comment object. This constructor is used Add method of collection.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' This constructor creates an returns a new IFundRaisingProspectMovesPlanComment object with a
        ''' an interface.
        ''' </summary>
        ''' <param name="Schema">You must send in a FundRaisingProspectMovesPlanCommentSchema object that implements the IFundRaisingProspectMovesPlanCommentSchema interface.</param>
        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Sets default values for a nw comment object
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()

            'Set CommentSeq to a value that will not cause duplicate values
            CommentSeq = GetNextCommentSequence()
        End Sub

#End Region

#Region "Private Methods"

        ''' <summary>
        ''' Gets the next comment sequence value based on the container holding this comment.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetNextCommentSequence() As Integer
            ' The container is sorted by highest CommentSeq first, so the top entry gives the next
            ' number. Example: sibling comments numbered 3 and 5 give this new comment 6.
            Dim oList As List(Of IBusinessObject)

            'sort 
            oList = Container.GetSortedList("CommentSeq", ComponentModel.ListSortDirection.Descending)

            'We asume that the first object in the list has the highest value for CommentSeq.
            If oList IsNot Nothing AndAlso oList.Count > 1 AndAlso Not Utilities.StringsEqual(oList(0).UniqueKey, UniqueKey) Then
                ' Reached only when the list holds more than one item and another comment sorts
                ' first.
                Return CInt(CType(oList(0), IFundRaisingProspectMovesPlanComment).CommentSeq + 1)
            End If

            ' Also reached for an empty list, a list of one (taken as this comment alone), or when
            ' this comment sorts first. In each case numbering starts at 1.
            Return 1
        End Function

#End Region

    End Class

End Namespace
