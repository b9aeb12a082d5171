' Two committee member list views add pass-through constructors over their generated base classes
' and override EndDateString to format EndDate for display. Both classes apply the same rule: an
' unset EndDate gives an empty string, and any other date gives its short date form.
Option Strict On
Option Explicit On

Namespace CommitteeInfo
    <Serializable()> Public Class CommitteeMemberListHouseholdMemberView
        Inherits CALNENIX.API.Generated.CommitteeInfo.CommitteeMemberListHouseholdMemberView

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Hands the serialized state straight to the base constructor, so this subclass keeps no
        ''' serialized state of its own.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
            MyBase.new(Container)
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.new(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As Core.ISchema)
            MyBase.new(Schema)
        End Sub

        Dim _EndDateString As String = ""
        ''' <summary>
        ''' The value is rebuilt on every read, so it follows the current EndDate. Comparing with
        ''' Nothing matches the default Date value. ToShortDateString formats by the current
        ''' culture, so under a US culture a date shows as month/day/year.
        ''' </summary>
        Public Overrides ReadOnly Property EndDateString As String
            Get
                If EndDate = Nothing Then
                    _EndDateString = ""
                Else
                    _EndDateString = EndDate.ToShortDateString
                End If

                Return _EndDateString
            End Get
        End Property


    End Class

    <Serializable()> Public Class CommitteeMemberListView
        Inherits CALNENIX.API.Generated.CommitteeInfo.CommitteeMemberListView

        Public Sub New()

        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
            MyBase.new(Container)
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.new(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As Core.ISchema)
            MyBase.new(Schema)
        End Sub

        Dim _EndDateString As String = ""
        ''' <summary>
        ''' Same rule as the household member view: empty text for the default date, otherwise the
        ''' culture's short date form.
        ''' </summary>
        Public Overrides ReadOnly Property EndDateString As String
            Get

                If EndDate = Nothing Then
                    _EndDateString = ""
                Else
                    _EndDateString = EndDate.ToShortDateString
                End If

                Return _EndDateString
            End Get
        End Property


    End Class
End Namespace
