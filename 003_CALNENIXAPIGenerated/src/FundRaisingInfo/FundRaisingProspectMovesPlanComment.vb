' Represents one comment row of a fund raising prospect moves plan as a bindable business object.
' Every property reads or writes its value through the inherited Getter and Setter, keyed by a
' string name, so the literal in each accessor is the only link between a property and its stored
' value. Two key values come first, followed by the editable comment text and date, then audit and
' concurrency values that this class exposes without setters. PropertyDescriptors gives data-bound
' controls the same property order as the sortList array.
Option Explicit On


Imports System.ComponentModel
Imports System.Reflection
Imports Microsoft.VisualBasic
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Shared.Application

Namespace FundRaisingInfo

    <Serializable()> _
    <Description("Fund Raising Prospect Moves Plan Task Comment")> _
    Public Class FundRaisingProspectMovesPlanComment
        Inherits BusinessObject
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComment

#Region " Class foundation code "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes Nothing for the row, so the object belongs to Container but starts with no
        ''' backing DataRow.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Standard deserialization constructor signature for a serializable type; all restoring of
        ''' state is left to the base class.
        ''' </summary>
        Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType() As Type Implements IBusinessObject.ContainerType
            Get
                ' Pairs this item with FundRaisingProspectMovesPlanComments, the collection type
                ' the framework is told holds it.
                Return GetType(FundRaisingProspectMovesPlanComments)
            End Get
        End Property

#End Region

#Region " Class Implementation "

        'key properties
        Public Overridable Property FundRaisingProspectMovesPlanId() As Long Implements IFundRaisingProspectMovesPlanComment.FundRaisingProspectMovesPlanId
            Get
                Return CType(Getter("FundRaisingProspectMovesPlanId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("FundRaisingProspectMovesPlanId", Value)
            End Set
        End Property

        Public Overridable Property CommentSeq() As Long Implements IFundRaisingProspectMovesPlanComment.CommentSeq
            Get
                Return CType(Getter("CommentSeq"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("CommentSeq", Value)
            End Set
        End Property

        'fields
        Public Overridable Property Comments() As String Implements IFundRaisingProspectMovesPlanComment.Comments
            Get
                Return CType(Getter("Comments"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Comments", Value)
            End Set
        End Property

        Public Overridable Property CommentDate() As Date Implements IFundRaisingProspectMovesPlanComment.CommentDate
            Get
                Return CType(Getter("CommentDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("CommentDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit values and ConcurrencyId are read-only here; nothing in this class sets them.
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn() As Date Implements IFundRaisingProspectMovesPlanComment.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingProspectMovesPlanComment.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements IFundRaisingProspectMovesPlanComment.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingProspectMovesPlanComment.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingProspectMovesPlanComment.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

#End Region

#Region " Factory Methods "

        ''' <summary>
        ''' Builds the descriptor list from the concrete type that App maps to the interface,
        ''' keeping only properties marked Bindable(True).
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim props As PropertyDescriptorCollection
            ' sortList(8) declares nine slots, indexes 0 to 8, one per name below; adding a
            ' property to the order needs the upper bound raised as well.
            Dim sortList(8) As String
            Dim tmpAtt(0) As Attribute

            sortList(0) = "FundRaisingProspectMovesPlanId"
            sortList(1) = "CommentSeq"
            sortList(2) = "Comments"
            sortList(3) = "CommentDate"
            sortList(4) = "AddedOn"
            sortList(5) = "AddedBy"
            sortList(6) = "ChangedOn"
            sortList(7) = "ChangedBy"
            sortList(8) = "ConcurrencyId"


            tmpAtt(0) = New BindableAttribute(True)

            ' Resolves the type through GetAPITypeForInterface instead of using this class
            ' directly, so whatever type App registers for the interface supplies the properties.
            props = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComment)), tmpAtt)

            ' PropertyDescriptorCollection.Sort(String()) places the listed names first, in array
            ' order, and any remaining properties after them in default order.
            Return props.Sort(sortList)

        End Function

#End Region

    End Class
End Namespace
