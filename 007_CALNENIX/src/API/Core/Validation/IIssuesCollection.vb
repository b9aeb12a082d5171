Namespace API.Core.Validation
''' <summary>
''' Assert keeps the collection in step when it is called on every validation pass. A check that is
''' True twice leaves one issue, not two, and the next False removes it.
''' </summary>
Public Interface IIssuesCollection
    Inherits ICollection

#Region " Events "

    '** 
    '** IssueRaised %CATEGORY% - This event is raised whenever a validation
    '**              issue is added to the collection
    '**                 
    '**              TriggerValidationIssueEvent should be true in order for
    '**              this event to be triggered. (True by Default)
    '** 
    Event IssueRaised(ByVal sender As Object, ByVal e As IssueEventArgs)

    '** 
    '** IssuesReset %CATEGORY% - This event is raised whenever the issues
    '**              collection is being reset.
    '** 
    Event IssuesReset(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

#Region " Public Methods "

    '**************************************************************************
    '** 
    '** Add - This method is used to add a given issue to the
    '**       issues current collection. If an issue already exists and the 
    '**       responses are not required, it replaces it.
    '** 
    '**************************************************************************
    Function Add(ByVal Issue As IIssue) As Integer

    '**************************************************************************
    '** 
    '** Remove - Removes an issue from the 
    '**          collection given its key.
    '** 
    '**************************************************************************
    Sub Remove(ByVal Key As String)

    '**************************************************************************
    '** 
    '** Remove - Removes the IIssue
    '**          collection given its key.
    '** 
    '**************************************************************************
    Sub Remove(ByVal Issue As IIssue)

    '**************************************************************************
    '** 
    '** Remove - Removes all issue objects with the given reference
    '**          collection given its key.
    '** 
    '**************************************************************************
    Sub Remove(ByVal BusinessObject As IBusinessObject)

    '**************************************************************************
    '** 
    '** RemoveAll - Removes all issues from the issues collection
    '** 
    '**************************************************************************
    Sub RemoveAll()

    '**************************************************************************
    '** 
    '** Contains - This method returns true if a given issue is contained
    '**            in the issues collection. It returns false on the contrary.
    '** 
    '**************************************************************************
    Function Contains(ByVal Key As String) As Boolean

    '**************************************************************************
    '** 
    '** IndexOf - This method returns the index of the issue object
    '**           corresponding to the given validation issue key.
    '**           It returns -1 if nothing is found
    '** 
    '**************************************************************************
    Function IndexOf(ByVal Issue As IIssue) As Integer
    ''' <summary>
    ''' This returns -1 when the key is absent, so test the result before using it as an index.
    ''' </summary>
    Function IndexOf(ByVal Key As String) As Integer

#End Region

#Region " Public Properties "

    '**************************************************************************
    '** 
    '** TriggerValidationIssueEvent - This property is used to specify 
    '**                               whether to fire the ValidationIssue event
    '**                               for each individual issue found in the 
    '**                               validation schemas.
    '**  
    '**************************************************************************
    Property TriggerValidationIssueEvent() As Boolean

    Default ReadOnly Property Item(ByVal Key As String) As IIssue
    Default ReadOnly Property Item(ByVal Index As Integer) As IIssue

#End Region

#Region " Custom Methods "

    '**************************************************************************
    '** 
    '** ClearResponseNotRequiredIssues - This method is used to clear 
    '**          all previous INFO and QUESTION issues that were raised
    '**          without forcing a response.
    '** 
    '**************************************************************************
    Sub ClearResponseNotRequiredIssues()

    '**************************************************************************
    '** 
    '** ErrorCount - This method is used to return the total amount of Errors
    '**              contained in this collection of validation issues.
    '** 
    '**************************************************************************
    Function ErrorCount() As Integer


    '**************************************************************************
    '** 
    '** Assert %CATEGORY% - Adds a validation issue to the the validation 
    '**                     issue collection given a parameter to evaluate 
    '**                     an an issue object. If the value evaluates to True
    '**                     then it will be added if not already present.
    '**                     If the value evaluates to false, and an issue matchng 
    '**                     the supplied issue instance is present inside of the
    '**                     validtion issues collection. There is no 
    '**                     confirmation and the Remove method of IIssueCollection 
    '**                     is used to delete all issues which evaluate to true 
    '**                     when compared with the supplied issue instance using 
    '**                     the IIssueCollection FindAll method.
    '** 
    '**************************************************************************
    Sub Assert(ByVal ErrorCondition As Boolean, ByVal Issue As IIssue)

#End Region

End Interface
End Namespace
