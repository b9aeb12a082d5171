' Extends the generated Salesforce map object with default delete rules, display-order handling
' among objects of the same map, and validation of matching settings. BuildRow runs when a row is
' created. It seeds one delete rule for each location code, PERSONIFY and SF, which the two
' delete-rule properties later look up, and places the new object at the end of its map's order.
' The move methods find the nearest neighbour above or below within the same ApplicationSfMapId
' and swap display orders with it through SetNewSortOrder. Validate raises or withdraws a single
' issue naming the empty matching settings.
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization

Namespace ApplicationInfo
    <Serializable()>
    Public Class ApplicationSfMapObject
        Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationSfMapObject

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

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub


        ''' <summary>
        ''' Runs only for new objects that have no rules yet, so objects loaded with rules, and
        ''' repeated calls, never get duplicates.
        ''' </summary>
        Private Sub AddDefaultDeleteRules()
            If Me.IsNewObjectFlag AndAlso Me.DeleteRules.Count = 0 Then
                With Me.DeleteRules.AddNew
                    .ObjectLocationTypeCode.Code = "PERSONIFY"
                End With
                With Me.DeleteRules.AddNew
                    .ObjectLocationTypeCode.Code = "SF"
                End With
            End If
        End Sub

        ''' <summary>
        ''' Yields whichever delete rule carries the PERSONIFY location code, the one seeded by
        ''' AddDefaultDeleteRules for new objects.
        ''' </summary>
        Public Overrides ReadOnly Property PersonifyDeleteRule As API.ApplicationInfo.IApplicationSfMapObjectDelete
            Get
                Return Me.DeleteRules.FindObject("ObjectLocationTypeCode", "PERSONIFY")
            End Get
        End Property

        Public Overrides ReadOnly Property SalesforceDeleteRule As API.ApplicationInfo.IApplicationSfMapObjectDelete
            Get
                Return Me.DeleteRules.FindObject("ObjectLocationTypeCode", "SF")
            End Get
        End Property

        ''' <summary>
        ''' Returns the highest DisplayOrder among container objects sharing this object's
        ''' ApplicationSfMapId, or 0 when the container is missing or empty.
        ''' </summary>
        Private Function GetMaxSortOrder() As Integer
            If Me.Container IsNot Nothing AndAlso Me.Container.Count >= 1 Then
                Return (From obj As API.ApplicationInfo.IApplicationSfMapObject In Me.Container
                        Where obj.ApplicationSfMapId = Me.ApplicationSfMapId
                        Select obj.DisplayOrder).Max()
            Else
                Return 0
            End If
        End Function

        ''' <summary>
        ''' Returns the lowest DisplayOrder among the same map's objects. With no container or an
        ''' empty one, no Return is reached, so the function yields Integer's default of 0.
        ''' </summary>
        Private Function GetMinSortOrder() As Integer
            If Me.Container IsNot Nothing AndAlso Me.Container.Count >= 1 Then
                Return (From obj As API.ApplicationInfo.IApplicationSfMapObject In Me.Container
                        Where obj.ApplicationSfMapId = Me.ApplicationSfMapId
                        Select obj.DisplayOrder).Min()
            End If
        End Function

        ''' <summary>
        ''' Swaps display orders with the object that currently holds newSortOrder; when no object
        ''' holds it, nothing changes. Example: this object at 3 and a neighbour at 5 end with this
        ''' object at 5 and the neighbour at 3.
        ''' </summary>
        Private Sub SetNewSortOrder(newSortOrder As Integer)
            Dim objects As API.ApplicationInfo.IApplicationSfMapObjects = Me.Container
            Dim obj As API.ApplicationInfo.IApplicationSfMapObject = objects.FindObject("DisplayOrder", newSortOrder)
            If obj IsNot Nothing Then
                obj.DisplayOrder = Me.DisplayOrder
                Me.DisplayOrder = newSortOrder
            End If
        End Sub

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            AddDefaultDeleteRules()
            ' A container holding only this object means it is the first in the list, so it starts
            ' at 1. Otherwise it goes one past the current maximum; existing orders 1, 2 and 4
            ' give 5.
            If Me.Container IsNot Nothing AndAlso Me.Container.Count = 1 Then
                'This is a fresh NewObject or ForNew call in the web edit page.
                Me.DisplayOrder = 1
            Else
                Me.DisplayOrder = Me.GetMaxSortOrder() + 1
            End If

        End Sub


        Public Overrides Sub MoveSortOrderDown()
            ' An object already at the bottom of its map's order does not move. Otherwise the
            ' target is the smallest order greater than this one, so gaps are skipped: among 1, 3
            ' and 6, moving down from 3 swaps with 6.
            If Me.DisplayOrder <> Me.GetMaxSortOrder() Then
                Dim newSortOrder As Integer = (From obj As API.ApplicationInfo.IApplicationSfMapObject In Me.Container Where obj.DisplayOrder > Me.DisplayOrder AndAlso obj.ApplicationSfMapId = Me.ApplicationSfMapId
                                               Select obj.DisplayOrder).Min
                SetNewSortOrder(newSortOrder)
            End If

        End Sub


        Public Overrides Sub MoveSortOrderUp()
            ' This mirrors moving down: the target is the largest order below this one, so moving
            ' up from 3 among 1, 3 and 6 swaps with 1.
            If Me.DisplayOrder <> Me.GetMinSortOrder() Then
                Dim newSortOrder As Integer = (From obj As API.ApplicationInfo.IApplicationSfMapObject In Me.Container Where obj.DisplayOrder < Me.DisplayOrder AndAlso obj.ApplicationSfMapId = Me.ApplicationSfMapId
                                               Select obj.DisplayOrder).Max
                SetNewSortOrder(newSortOrder)
            End If
        End Sub


        Public Overrides Sub Validate()
            MyBase.Validate()
            ' Matching settings are checked only while matching is active; when it is off, the
            ' issue is neither raised nor withdrawn here.
            If Me.MatchingActiveFlag Then
                Dim oEmptyFields As List(Of String) = New List(Of String)
                Dim bEmptyFieldCheck As Boolean = False
                ' Each empty setting adds its display label, giving the message one line per
                ' missing setting.
                If String.IsNullOrEmpty(Me.PersonifyMatchField) Then
                    bEmptyFieldCheck = True
                    oEmptyFields.Add("Personify360 Matching Field")
                End If

                If String.IsNullOrEmpty(Me.SalesforceMatchField) Then
                    bEmptyFieldCheck = True
                    oEmptyFields.Add("Salesforce Matching Field")
                End If

                If String.IsNullOrEmpty(Me.ObjectRelationshipType) Then
                    bEmptyFieldCheck = True
                    oEmptyFields.Add("Default Relationship Type")
                End If

                If String.IsNullOrEmpty(Me.ObjectRelationshipCode) Then
                    bEmptyFieldCheck = True
                    oEmptyFields.Add("Default Relationship Code")
                End If

                If String.IsNullOrEmpty(Me.ObjectReciprocalCode) Then
                    bEmptyFieldCheck = True
                    oEmptyFields.Add("Default Reciprocal Code")
                End If

                If bEmptyFieldCheck = True Then
                    Dim sMessage As System.Text.StringBuilder = New Text.StringBuilder
                    sMessage.Append("The Data Model with Matching Enabled is missing the following Data Migration Settings:")

                    Dim _sItem As String
                    For Each _sItem In oEmptyFields
                        sMessage.Append(Environment.NewLine & _sItem)
                    Next
                    ' The message is the header followed by each missing label on its own line;
                    ' two empty codes give three lines in all.
                    SalesforceMatchingFieldsMissingIssue.Assert(True, Me, sMessage.ToString)

                Else
                    ' With all five settings filled, the issue is asserted with False, so no
                    ' problem is reported for this object.
                    SalesforceMatchingFieldsMissingIssue.Assert(False, Me, "")

                End If


            End If
        End Sub



    End Class
End Namespace
