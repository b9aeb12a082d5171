' Holds purchase analysis items in a bindable list that sets itself as each new item's Container
' and guards index reads with its own range check. Reset and Dispose both empty the list through
' Clear.
Imports CALNENIX.API.Core

Namespace AdvertisingInfo
    <Serializable> _
        <Global.System.ComponentModel.ListBindable(True)> _
         <Global.System.ComponentModel.Bindable(True)> _
    Public Class PurchaseAnalysisList
        Inherits Global.System.ComponentModel.BindingList(Of CALNENIX.API.Core.IPurchaseAnalysis)
        Implements CALNENIX.API.Core.IPurchaseAnalysisList

        ''' <summary>
        ''' Public route to the protected OnListChanged, so code holding only the list interface can
        ''' notify bound views, for example with an ItemChanged at a given index.
        ''' </summary>
        Public Sub RaiseListChangedEvenet(ByVal e As System.ComponentModel.ListChangedEventArgs) Implements CALNENIX.API.Core.IPurchaseAnalysisList.RaiseListChangedEvenet
            Me.OnListChanged(e)
        End Sub


        Public Sub Dispose() Implements CALNENIX.API.Core.IPurchaseAnalysisList.Dispose
            For Each ObjIndex As IPurchaseAnalysis In Me.Items
            Next
            Me.Clear()
        End Sub

        Public Sub Reset() Implements CALNENIX.API.Core.IPurchaseAnalysisList.Reset
            Me.Clear()
        End Sub


        ''' <summary>
        ''' Overloads hides BindingList's Add only for calls typed as this class or its interface;
        ''' the item's Container is assigned first, so Nothing fails before anything is inserted.
        ''' </summary>
        Public Overloads Sub Add(ByVal oPurchaseAnalysis As IPurchaseAnalysis) Implements CALNENIX.API.Core.IPurchaseAnalysisList.Add
            oPurchaseAnalysis.Container = Me
            MyBase.Add(oPurchaseAnalysis)
        End Sub

        ''' <summary>
        ''' Example: with three items, 0, 1 and 2 return Items(Index); 3 and -1 fall to the throw.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal Index As Int32) As CALNENIX.API.Core.IPurchaseAnalysis Implements CALNENIX.API.Core.IPurchaseAnalysisList.Item
            Get
                ' Negative or too-large indexes throw CalnenixException, which is not the base
                ' indexer's exception type.
                If Index >= 0 And Index < Me.Count Then
                    Return Me.Items(Index)
                Else
                    Throw New Global.CALNENIX.Exceptions.CalnenixException("Invalid Index Specified.", Global.CALNENIX.Exceptions.CALNENIXExceptionSeverityLevel.[Error])
                End If
            End Get
        End Property
    End Class

End Namespace
