' Keeps a business object's validation issues ordered by key, so each can be found, replaced or
' removed by key, and reports each addition to the owning collection. Issues live in the base
' List, while _Index holds their keys at the same positions, sorted case-insensitively so IndexOf
' can binary search; every insert and removal here touches both lists at the same index. When an
' owner is given, Add applies configured automatic responses before storing an issue and afterward
' raises an owner event chosen from the issue key. The file also pairs validation type names with
' types and reads friendly message text from a resource assembly next to the application.
Namespace API.Core.Validation
    <Serializable()> _
  Public Class IssuesCollection
    Inherits CollectionBase
    Implements IIssuesCollection, IDisposable

#Region "Fields"

    ''' <summary>
    ''' Debug and trace output around Add. Failures while logging are caught, so they do not stop an
    ''' issue from being added.
    ''' </summary>
    Private Shared _logger As Milerel.Logging.Logger = Milerel.Logging.LogManager.GetLogger("Personify.ValidationIssues")
    ''' <summary>
    ''' _Index(i) is kept as the key of List(i), in ascending case-insensitive order. Both _Index
    ''' and _Comparer are created lazily in IndexOf.
    ''' </summary>
    Private _Index As ArrayList
        Private _Comparer As CaseInsensitiveComparer
        ''' <summary>
        ''' Set only through the constructor. When it is Nothing, Add skips automatic responses and
        ''' owner events.
        ''' </summary>
        Private _Owner As IBusinessObjectCollection

        ''' <summary>
        ''' When False, adds and in-place replacements raise neither IssueRaised nor owner events;
        ''' IssuesReset is still raised.
        ''' </summary>
        Private _TriggerValidationIssueEvent As Boolean = True

#End Region

#Region " Events "
        Public Event IssueRaised(ByVal sender As Object, ByVal e As IssueEventArgs) Implements IIssuesCollection.IssueRaised

        ''' <summary>
        ''' Occurs when the entire list has been cleared
        ''' </summary>
        ''' <remarks>
        ''' This is used for notifying users that the collection has been reset because
        ''' the object the issues collection referencing has been removed or if the object
        ''' "pushed" its issues to a master object, but is no longer needed.
        ''' </remarks>
        Public Event IssuesReset(ByVal sender As Object, ByVal e As EventArgs) Implements IIssuesCollection.IssuesReset
#End Region


#Region " Constructors "

        ''' <summary>
        ''' Creates an instance of a new list of business object Issues collection 
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            MyBase.New()
            _Owner = Nothing
        End Sub

        Public Sub New(ByVal Owner As IBusinessObjectCollection)
            MyBase.New()
            _Owner = Owner
        End Sub

#End Region

#Region " Properties "
         ''' <summary>
         ''' A missing key gives a negative index, which Item(Integer) turns into Nothing.
         ''' </summary>
         Default Public ReadOnly Property Item(ByVal Key As String) As IIssue Implements IIssuesCollection.Item
            Get
                Return Item(IndexOf(Key))
            End Get
        End Property

        Public Property TriggerValidationIssueEvent() As Boolean Implements IIssuesCollection.TriggerValidationIssueEvent
            Get
                Return _TriggerValidationIssueEvent
            End Get
            Set(value As Boolean)
                _TriggerValidationIssueEvent = value
            End Set
        End Property

        ''' <summary>
        ''' Out-of-range positions return Nothing instead of throwing.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Integer) As IIssue Implements IIssuesCollection.Item
            Get
                If Index >= 0 AndAlso Index < List.Count Then
                    Return CType(List(Index), IIssue)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Returns the issue's position, or -1 when an automatic response of Ignore drops the issue
        ''' without storing it. An issue whose key is already present replaces the stored one in
        ''' place and keeps its existing position.
        ''' </summary>
        Public Function Add(ByVal Issue As IIssue) As Integer Implements IIssuesCollection.Add

            If _logger.IsDebugEnabled Then
                Try
                    _logger.Debug("About to add ValidationIssue to {0}: Message: {1}", Issue.ToString, Issue.Message)
                Catch ex As Exception
                    _logger.DebugException("Exception while trying to log Validation Issue and its Message", ex)
                End Try
            End If

            If _Owner IsNot Nothing Then
                ' Asks the application's configured automatic responses for a rule matching this
                ' owner's item type and this issue type. None means there is no rule, and the
                ' issue is stored unchanged. Any other value is chosen as the issue's answer only
                ' when the issue offers that response.
                Dim resp As StandardResponseEnum = Global.App.AutoResponses.GetResponse(_Owner.ItemType, Issue.GetType)
                Select Case resp
                    Case StandardResponseEnum.Ignore
                        If _logger.IsTraceEnabled Then
                            _logger.Trace("Ignoring the issue")
                        End If
                        Return -1
                    Case StandardResponseEnum.None
                        If _logger.IsTraceEnabled Then
                            _logger.Trace("No autoresponse found")
                        End If
                    Case Else
                        If Issue.Responses.Contains(resp.ToString) Then
                            If _logger.IsDebugEnabled Then
                                Try
                                    _logger.Debug("Responding with: {0}", resp.ToString)
                                Catch ex As Exception
                                    _logger.DebugException("Exception while trying to log Validation Issue Response", ex)
                                End Try
                            End If
                            Issue.Responses.SelectedResponse = Issue.Responses.Item(resp)
                        End If
                End Select
            End If

            Dim idx As Integer

            ' When the key is absent, BinarySearch returns the bitwise complement of the insertion
            ' point, so Not idx recovers it. With keys A and C, adding b yields -2, and Not -2 is
            ' 1, which places b between them.
            idx = Me.IndexOf(Issue)
            If idx >= 0 Then
                Me.List(idx) = Issue
            Else
                idx = Not idx
                ' List is changed first, so IssueRaised handlers run from OnInsertComplete before
                ' the key is added to _Index at the same position.
                Me.List.Insert(idx, Issue)
                Me._Index.Insert(idx, Issue.Key)
            End If

            ' Picks one owner event by checking whether the key contains a known issue type name.
            ' Only the first match fires, and any other key goes to the general validation event.
            If TriggerValidationIssueEvent AndAlso _Owner IsNot Nothing Then
                If Issue.Key.Contains("CALNENIX.API.Base.CustomerInfo.AddressValidationIssue") OrElse Issue.Key.Contains("CALNENIX.API.Base.MarketingInfo.ProspectAddressValidationIssue") Then
                    _Owner.TriggerAddressValidationIssueAddedEvent(Issue)
                ElseIf Issue.Key.Contains("CALNENIX.API.Base.CustomerInfo.DuplicateCustomerMatchesFoundIssue") Then
                    _Owner.TriggerDuplicateCustomerExistsValidationIssueAddedEvent(Issue)
                ElseIf Issue.Key.Contains("CALNENIX.API.Base.OrderInfo.MultipleSolicitorFoundIssue") Then
                    _Owner.TriggerMultipleSolicitorExistsValidationIssueAddedEvent(Issue)
                ElseIf Issue.Key.Contains("CALNENIX.API.Base.OrderInfo.CertificationExpirationIssue") Then
                    _Owner.TriggerCertificationExpirationIssueAddedEvent(Issue)
                ElseIf Issue.Key.Contains("CALNENIX.API.Base.MarketingInfo.DuplicateCustomerMatchesProspectIssue") Then
                    _Owner.TriggerDuplicateCustomerToProspectExistsValidationIssueAddedEvent(Issue)
                Else
                    _Owner.TriggerValidationIssueAddedEvent(Issue)
                End If
            End If

            Return idx
        End Function

        ''' <summary>
        ''' An issue of Nothing is ignored. Otherwise removal is by key, so whichever stored issue
        ''' has the same key is removed.
        ''' </summary>
        Public Sub Remove(ByVal Issue As IIssue) Implements IIssuesCollection.Remove
            If Issue IsNot Nothing Then
                Me.Remove(Issue.Key)
            End If
        End Sub

        Public Sub Remove(ByVal Key As String) Implements IIssuesCollection.Remove
            Dim idx As Integer

            ' Unknown keys are ignored, and no event is raised for a single removal.
            idx = Me.IndexOf(Key)
            If idx >= 0 Then
                Me.List.RemoveAt(idx)
                Me._Index.RemoveAt(idx)
            End If
        End Sub

        ''' <summary>
        ''' Removes every issue whose ParentGuid equals the object's Guid. Keys are gathered first
        ''' because removing items while enumerating List would break the enumeration. IssuesReset
        ''' is raised even when nothing matched.
        ''' </summary>
        Public Sub Remove(ByVal BusinessObject As IBusinessObject) Implements IIssuesCollection.Remove
            Dim removeIssueKeys As New ArrayList

            For Each issue As Object In List
                Dim validationIssue As IIssue = CType(issue, IIssue)

                With validationIssue
                    If .ParentGuid IsNot Nothing AndAlso .ParentGuid = BusinessObject.Guid Then
                        removeIssueKeys.Add(.Key)
                    End If
                End With
            Next

            For Each item As String In removeIssueKeys
                Remove(item)
            Next

            RaiseEvent IssuesReset(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Removes issues one at a time through Remove(Key), keeping both lists in step, and raises
        ''' IssuesReset once at the end.
        ''' </summary>
        Public Sub RemoveAll() Implements IIssuesCollection.RemoveAll
            Dim removeIssueKeys As New ArrayList

            For Each issue As Object In List
                Dim validationIssue As IIssue = CType(issue, IIssue)

                With validationIssue
                    removeIssueKeys.Add(.Key)
                End With
            Next

            For Each item As String In removeIssueKeys
                Remove(item)
            Next

            RaiseEvent IssuesReset(Me, EventArgs.Empty)
        End Sub

        Public Function Contains(ByVal Key As String) As Boolean Implements IIssuesCollection.Contains
            Return Me.IndexOf(Key) >= 0
        End Function

        Public Function IndexOf(ByVal Issue As IIssue) As Integer Implements IIssuesCollection.IndexOf
            Return Me.IndexOf(Issue.Key)
        End Function

        Public Function IndexOf(ByVal Key As String) As Integer Implements IIssuesCollection.IndexOf
            ' Lazy creation lets an instance start without an index; the first lookup on an empty
            ' collection returns -1.
            If _Index Is Nothing Then
                _Index = New ArrayList
                _Comparer = New CaseInsensitiveComparer()
            End If
            Return _Index.BinarySearch(Key, _Comparer)
        End Function

        ''' <summary>
        ''' Keeps errors and any issue that still requires a response. Everything else is removed,
        ''' and then IssuesReset is raised.
        ''' </summary>
        Public Sub ClearResponseNotRequiredIssues() Implements IIssuesCollection.ClearResponseNotRequiredIssues
            Dim removeIssueKeys As New ArrayList

            For Each iss As IIssue In List
                With iss
                    If .Severity <> IssueSeverityEnum.Error AndAlso Not .ResponseRequired Then
                        removeIssueKeys.Add(.Key)
                    End If
                End With
            Next

            For Each item As String In removeIssueKeys
                Remove(item)
            Next

            RaiseEvent IssuesReset(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Counts errors plus issues that require a response and have not been answered yet. For
        ''' example, one Error, one unanswered response-required Information issue and one plain
        ''' Information issue give 2.
        ''' </summary>
        Public Function ErrorCount() As Integer Implements IIssuesCollection.ErrorCount
            Dim ErrCount As Integer

            For Each Iss As IIssue In List
                If Iss.Severity = IssueSeverityEnum.Error OrElse (Iss.ResponseRequired AndAlso Not Iss.Responded) Then
                    ErrCount += 1
                End If
            Next
            Return ErrCount
        End Function
#End Region

#Region " ICollection overridden functions "

        ''' <summary>
        ''' Runs after Add inserts a new issue. When Add replaces an issue in place, the same event
        ''' is raised from OnSetComplete instead.
        ''' </summary>
        Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
            If TriggerValidationIssueEvent Then
                RaiseEvent IssueRaised(Me, New IssueEventArgs(CType(value, IIssue)))
            End If
        End Sub

        Protected Overrides Sub OnSetComplete(ByVal index As Integer, ByVal oldValue As Object, ByVal newValue As Object)
            If TriggerValidationIssueEvent Then
                RaiseEvent IssueRaised(Me, New IssueEventArgs(CType(newValue, IIssue)))
            End If
        End Sub

        ''' <summary>
        ''' Runs after the base Clear empties List, so _Index is emptied too to keep the two lists
        ''' in step.
        ''' </summary>
        Protected Overrides Sub OnClearComplete()
            If _Index IsNot Nothing AndAlso _Index.Count > 0 Then
                _Index.Clear()
            End If
            RaiseEvent IssuesReset(Me, EventArgs.Empty)
        End Sub

#End Region

#Region " IDisposable Implementation "
        Public Overloads Sub Dispose() Implements IDisposable.Dispose

        End Sub
#End Region

#Region " ICollection Extended Methods "
        ''' <summary>
        ''' True stores the issue and false removes whatever issue has its key. Issue must not be
        ''' Nothing, because its Key is read on either path.
        ''' </summary>
        Public Sub Assert(ByVal ErrorCondition As Boolean, ByVal Issue As IIssue) Implements IIssuesCollection.Assert
            If ErrorCondition Then
                Me.Add(Issue)
            Else
                Me.Remove(Issue.Key)
            End If
        End Sub
#End Region

    End Class

    ' This class ties a validation type to a friendly message configuration
    <Serializable()> _
    Public Class ValidationFriendlyMessage

        ''' <summary>
        ''' Pairs a validation type's name with its Type; both are fixed at construction.
        ''' </summary>
        Private _ValidationTypeName As String
        Private _ValidationType As Type

        Public Sub New(ByVal ValidationTypeName As String, ByVal ValidationType As Type)
            _ValidationTypeName = ValidationTypeName
            _ValidationType = ValidationType
        End Sub

        Public ReadOnly Property ValidationTypeName() As String
            Get
                Return _ValidationTypeName
            End Get
        End Property

        Public ReadOnly Property ValidationType() As Type
            Get
                Return _ValidationType
            End Get
        End Property

    End Class

    ' Reads and caches the friendly messages for the individual type library
    <Serializable()> _
    Public Class ValidationFriendlyMessages

        ''' <summary>
        ''' The base name of the resources inside the friendly-message assembly, and the file name
        ''' looked for in the application's base directory.
        ''' </summary>
        Private Const C_RESOURCE_NAMESPACE As String = "Personify.Validation.FriendlyMessages.FriendlyMessages"
        Private Const C_RESOURCE_ASSEMBLY_NAME As String = "Personify.Validation.FriendlyMessages.dll"

        Private _Asm As System.Reflection.Assembly
        Private _ValidationTypeName As String

        Public Sub New(ByVal ValidationTypeName As String)
            _ValidationTypeName = ValidationTypeName
            Initialize()
        End Sub

        ''' <summary>
        ''' Loads the resource assembly when the file exists. Otherwise _Asm stays Nothing, and
        ''' every lookup returns an empty string.
        ''' </summary>
        Protected Sub Initialize()
            Dim assFile As String = GetFriendlyMessageGeneratedDLLFileName()
            If _Asm Is Nothing Then
                _Asm = LoadResourceAssembly(assFile)
            End If
        End Sub

        Protected Function GetFriendlyMessageGeneratedDLLFileName() As String
            Return System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, C_RESOURCE_ASSEMBLY_NAME)
        End Function

        Protected Function LoadResourceAssembly(ByVal AssemblyFileName As String) As System.Reflection.Assembly
            Dim resourceAssembly As System.Reflection.Assembly = Nothing
            If System.IO.File.Exists(AssemblyFileName) Then
                resourceAssembly = System.Reflection.Assembly.LoadFile(AssemblyFileName)
            End If
            Return resourceAssembly
        End Function

        ''' <summary>
        ''' Looks up the string resource named by the validation type name. A missing assembly, a
        ''' key with no entry, or an empty value all give String.Empty.
        ''' </summary>
        Public Function GetFriendlyValidationMessage() As String
            If _Asm IsNot Nothing Then
                Dim messageResourceManager As System.Resources.ResourceManager = GetResourceManager(C_RESOURCE_NAMESPACE, _Asm)
                Dim validationMessage As String = messageResourceManager.GetString(_ValidationTypeName)
                If String.IsNullOrEmpty(validationMessage) Then
                    validationMessage = String.Empty
                End If
                Return validationMessage
            Else
                Return String.Empty
            End If
        End Function

        ''' <summary>
        ''' Builds a new ResourceManager on every call; nothing is cached between lookups.
        ''' </summary>
        Protected Function GetResourceManager(ByVal ResourceNamespace As String, ByVal AssemblyReference As System.Reflection.Assembly) As System.Resources.ResourceManager
            Dim rm As New System.Resources.ResourceManager(ResourceNamespace, AssemblyReference)
            Return rm
        End Function

    End Class

End Namespace
