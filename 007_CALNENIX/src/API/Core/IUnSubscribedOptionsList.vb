' Declares the contract for a collection of IUnSubscribedOptions items that is bindable,
' disposable and an IBindingList, with the TypeDescriptor attribute naming UnSubscribedOptionsList
' as the implementing collection.
Namespace API.Core
<System.ComponentModel.ListBindable(True), _
    System.ComponentModel.Bindable(True), _
    TypeDescriptor("UnSubscribedOptions", "CustomerInfo", ImplementingCollection:="UnSubscribedOptionsList")> _
Public Interface IUnSubscribedOptionsList
    Inherits IDisposable, System.ComponentModel.IBindingList

#Region " Public Properties "

    ''' <summary>
    ''' Typed indexer by position, alongside the untyped indexer that IList brings in through
    ''' IBindingList.
    ''' </summary>
    Default ReadOnly Property Item(ByVal Index As Integer) As IUnSubscribedOptions

#End Region

#Region " Public Methods "

    Sub Reset()

    ''' <summary>
    ''' Gives callers a way to raise the IBindingList ListChanged event with arguments they build.
    ''' </summary>
    Sub RaiseListChangedEvenet(ByVal e As System.ComponentModel.ListChangedEventArgs)

    Sub Add(ByVal oUnSubscribedOption As IUnSubscribedOptions)

    Sub Fill(ByVal MasterCustomerId As String, ByVal Subscustomerid As Integer)

    ''' <summary>
    ''' This adds OptionType to the two customer arguments; the overload above takes no OptionType.
    ''' </summary>
    Sub Fill(ByVal MasterCustomerId As String, ByVal Subscustomerid As Integer, ByVal OptionType As String)

#End Region

End Interface
End Namespace
