' Defines the validation issues raised by customer operations: email and contact conflicts,
' duplicate customers, employment and segmentation checks, address and credit card errors, and
' status propagation. Each issue is tied to one business object and builds its lookup key from
' that object's Guid plus the issue type's full name, so at most one key exists per object and
' issue type. Most classes expose a shared Assert that adds the issue when the condition is True
' and removes it by key when False, so callers can re-run a check and have the issue appear or
' disappear. Yes/No confirmations derive from CustomerYesNoIssueBase, which makes Yes the default
' response; the employment and recalculation issues build their own response lists.
Imports System.Text
Imports CALNENIX.API.Core.ValidationIssues
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Namespace CustomerInfo
    ''' <summary>
    ''' SSO_EmailAlreadyExistForAnotherCustomerIssue
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    Public Class SSO_EmailAlreadyExistForAnotherCustomerIssue
        Inherits IssueBase

        ''' <summary>
        ''' Raised as an Error with a fixed text; the omitted optional base arguments take whatever
        ''' defaults IssueBase declares.
        ''' </summary>
        Public Sub New(BusinessObject As IBusinessObject)
            ' The message needs to be passed in the constructor as the message is database specific
            ' and we don't have the message in English
            MyBase.New(BusinessObject, , IssueSeverityEnum.Error, , , "Primary email already exists for another customer.")
        End Sub

        ''' <summary>
        ''' Builds "&lt;Guid&gt;:&lt;type full name&gt;:". For a Guid g the key is g, a colon, the
        ''' full name of this class, and a trailing colon, so two different issue types on the same
        ''' object never share a key.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SSO_EmailAlreadyExistForAnotherCustomerIssue).FullName)
        End Function

        ''' <summary>
        ''' When Expression is True a new issue is added to the object's own ValidationIssues; when
        ''' False the key from GetKey is passed to Remove, so the string built there has to match
        ''' the key the added issue is held under. Add is called without a Contains check, so a True
        ''' result on repeated calls adds again.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New SSO_EmailAlreadyExistForAnotherCustomerIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class
    ''' <summary>
    ''' SSO_GenericErrorIssue 
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    Public Class SSO_GenericErrorIssue
        Inherits IssueBase

        ''' <summary>
        ''' Unlike the other error issues, the text is whatever the caller passes in, so the same
        ''' class can report any message from the sign-on flow.
        ''' </summary>
        Public Sub New(BusinessObject As IBusinessObject, ByVal Message As String)
            ' The message needs to be passed in the constructor as the message is database specific
            ' and we don't have the message in English
            MyBase.New(BusinessObject, , IssueSeverityEnum.Error, , , Message)
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SSO_GenericErrorIssue).FullName)
        End Function

        ''' <summary>
        ''' ErrorMessage is used only when adding; on False the issue is removed by key regardless
        ''' of which message it carried.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, ErrorMessage As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New SSO_GenericErrorIssue(BusinessObject, ErrorMessage))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class
    ''' <summary>
    ''' Primary employment Alreay Exists Issue
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    <ValidationIssueAttribute(Name:="PrimaryEmployerAlreadyExistsIssue", Caption:="Duplicate Customer Issue", Message:="Primary Employment already exists for the customer. Do you want the customer to mark the existing record as the Primary Employment Record? ", Subsystem:="CUS")>
    <ValidationIssueOption(StandardResponseEnum.Cancel, "Make this non-primary .")>
    <ValidationIssueOption(StandardResponseEnum.Ignore, "Make this primary employment record.")>
    <ValidationIssueOption(StandardResponseEnum.OK, "Make this primary and end existing primary employment record.")>
    Public Class PrimaryEmployerAlreadyExistsIssue
        Inherits IssueBase
        ''' <summary>
        ''' Scratch slot used while building the response list; after the constructor runs it refers
        ''' to the last response added, the Cancel one.
        ''' </summary>
        Private oResponse As IssueResponse


        ''' <summary>
        ''' Starts from the base defaults and then overrides severity, caption and message, and
        ''' requires the user to pick one of three responses.
        ''' </summary>
        Public Sub New(BusinessObject As CALNENIX.API.CustomerInfo.ICustomerRelationship)
            MyBase.New(BusinessObject)

            ' Make sure that this issue is in warning severity
            Me.Severity = IssueSeverityEnum.Warning

            ' The response is required, the user must select one of the options
            Me.ResponseRequired = True

            Me.Caption = "Primary Employment Already Exists"

            Me.Message = "Primary employment already exists. What do you want to do ?"

            ' OK is added first and made the default, so ending the existing primary record is the
            ' preselected choice; Ignore and Cancel follow in that order.
            oResponse = New IssueResponse(StandardResponseEnum.OK, , "Make this primary and end existing primary employment record ?")
            Responses.Add(oResponse)
            Responses.DefaultResponse = oResponse


            oResponse = New IssueResponse(StandardResponseEnum.Ignore, , "Make this primary employment record ?")
            Responses.Add(oResponse)

            oResponse = New IssueResponse(StandardResponseEnum.Cancel, , "Make this non-primary ?")
            Responses.Add(oResponse)

        End Sub

        ''' <summary>
        ''' Same "&lt;Guid&gt;:&lt;type full name&gt;:" layout as the other keys, written with an
        ''' interpolated string.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As CALNENIX.API.CustomerInfo.ICustomerRelationship) As String
            Return $"{BusinessObject.Guid}:{GetType(PrimaryEmployerAlreadyExistsIssue).FullName}:"
        End Function

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As CALNENIX.API.CustomerInfo.ICustomerRelationship)
            ' The collection is read once and used for both branches, so add and remove act on the
            ' same ValidationIssues instance.
            Dim oIC As IIssuesCollection = BusinessObject.ValidationIssues
            If Expression Then
                oIC.Add(New PrimaryEmployerAlreadyExistsIssue(BusinessObject))
            Else
                oIC.Remove(PrimaryEmployerAlreadyExistsIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' The Primary Contact Already Exists Issue
    ''' </summary>
    <Serializable()> _
    Public Class PrimaryContactAlreadyExistsIssue
        Inherits CustomerYesNoIssueBase
        Private oResponse As IssueResponse

        ''' <summary>
        ''' The base constructor takes a concrete BusinessObject, so the object passed here has to
        ''' convert to that class or the call fails at run time.
        ''' </summary>
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)

            Me.Caption = "Primary Contact Exists"

            Me.Message = "Primary contact already exists. Do you want to:"

            ' Yes ends the previous contact relationship; No keeps it. Both make this contact
            ' primary.
            Responses.Add(New IssueResponse(StandardResponseEnum.Yes, , "Make this contact the primary contact and end the previous contact relationship"))
            ' Replaces the default chosen by the base constructor with whatever response sits at
            ' index 0 of Responses.
            Responses.DefaultResponse = Responses.Item(0)

            Responses.Add(New IssueResponse(StandardResponseEnum.No, , "Make this contact the primary contact but do not end the previous contact relationship"))
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return $"{BusinessObject.Guid}:{GetType(PrimaryContactAlreadyExistsIssue).FullName}:"
        End Function

        ''' <summary>
        ''' Same add-on-True, remove-by-key-on-False pattern, against the object's own
        ''' ValidationIssues.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New PrimaryContactAlreadyExistsIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(PrimaryContactAlreadyExistsIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class

    <Serializable()> _
    Partial Public Class CommunicationRecordAlreadyExistsIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.CustomerInfo.ICustomerCommunication)
            ' The fourth and fifth base arguments are given explicitly here as Nothing and False,
            ' unlike the classes above that leave them out.
            MyBase.New(BusinessObject, , IssueSeverityEnum.Error, Nothing, False, "A communication record of this type and location already exists for the customer.")
        End Sub

        Public Shared Function GetKey(BusinessObject As CALNENIX.API.CustomerInfo.ICustomerCommunication) As String
            Return $"{BusinessObject.Guid}:{GetType(CommunicationRecordAlreadyExistsIssue).FullName}:"
        End Function

        ''' <summary>
        ''' The caller supplies the collection, so the issue can be recorded somewhere other than
        ''' the communication record's own ValidationIssues; the key still comes from the
        ''' communication record's Guid.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, IssuesCollection As IIssuesCollection, BusinessObject As CALNENIX.API.CustomerInfo.ICustomerCommunication)
            If Expression Then
                IssuesCollection.Add(New CommunicationRecordAlreadyExistsIssue(BusinessObject))
            Else
                IssuesCollection.Remove(CommunicationRecordAlreadyExistsIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()> _
    Public Class DuplicateCustomerExistsIssue
        Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject)
            ' Error severity, so a possible duplicate is reported as a blocking issue rather than
            ' a question; the Yes/No form is DuplicateCustomerMatchesFoundIssue.
            MyBase.New(BusinessObject, , IssueSeverityEnum.Error, Nothing, False, "Potential duplicate customer exists.")
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return $"{BusinessObject.Guid}:{GetType(DuplicateCustomerExistsIssue).FullName}:"
        End Function

        ''' <summary>
        ''' Adds when Expression is True and removes by the object's key when False.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DuplicateCustomerExistsIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(DuplicateCustomerExistsIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class
    <Serializable(), ValidationIssueAttribute(Name:="DuplicateCustomerMatchesFoundIssue", Caption:="Duplicate Customer Issue", Message:="When customer registers, system identifies him as a duplicate customer. Do you still want to register him as a new customer?", Subsystem:="CUS")>
    <ValidationIssueOption(StandardResponseEnum.No, "No")>
    <ValidationIssueOption(StandardResponseEnum.Yes, "Yes")>
    Partial Public Class DuplicateCustomerMatchesFoundIssue
        Inherits CustomerYesNoIssueBase

        ''' <summary>
        ''' Stores the duplicate ids, count and first customer for later reading, then replaces the
        ''' message with the caller's text. The CType requires the object to be a concrete
        ''' BusinessObject.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal DuplicateCustomerIds As String, ByVal Message As String, ByVal DuplicatesCount As Integer, ByVal FirstCustomer As String)
            MyBase.New(CType(BusinessObject, BusinessObject))
            _DuplicateCustomerIds = DuplicateCustomerIds
            _DuplicatesCount = DuplicatesCount
            _FirstCustomer = FirstCustomer
            Me.Message = Message
        End Sub

        Private _DuplicateCustomerIds As String
        Private _CutomerIdToBeUsed As String
        Private _CheckDuplicateHousehold As Boolean
        Private _DuplicatesCount As Integer
        Private _FirstCustomer As String

        ''' <summary>
        ''' Declared for ICustomer, while Add passes the IBusinessObject it received, so the object
        ''' passed to Add has to be a customer.
        ''' </summary>
        Public Shared Function GetKey(BusinessObject As CALNENIX.API.CustomerInfo.ICustomer) As String
            Return $"{BusinessObject.Guid}:{GetType(DuplicateCustomerMatchesFoundIssue).FullName}:"
        End Function

        ''' <summary>
        ''' Adds the issue only if one with this key is not already present. An existing issue is
        ''' kept as it is: calling Add again with new ids or a new message does not update it. When
        ''' the caller omits the count and first customer, the issue stores -1 and an empty string.
        ''' </summary>
        Public Shared Sub Add(ByVal oBusinessObject As IBusinessObject, ByVal pstrDupCustomerIds As String,
                              ByVal strMessage As String, Optional ByVal intDuplicatesCount As Integer = -1, Optional ByVal strFirstCustomer As String = "")

            Dim bExists As Boolean
            Dim objIssue As DuplicateCustomerMatchesFoundIssue = Nothing

            ' The Contains check is what keeps this issue to a single instance per customer,
            ' unlike the Assert methods elsewhere in the file, which call Add directly.
            If oBusinessObject.ValidationIssues.Contains(DuplicateCustomerMatchesFoundIssue.GetKey(oBusinessObject)) Then
                bExists = True
            Else
                objIssue = New DuplicateCustomerMatchesFoundIssue(oBusinessObject, pstrDupCustomerIds, strMessage, intDuplicatesCount, strFirstCustomer)
            End If
            ' objIssue is assigned only in the Else branch, so this Add runs only when it holds a
            ' new issue.
            If Not bExists Then
                oBusinessObject.ValidationIssues.Add(objIssue)

            End If
        End Sub

        ''' <summary>
        ''' Holds -1 when Add was called without a count, so a reader can tell "not supplied" from
        ''' zero.
        ''' </summary>
        Public Property DuplicatesCount() As Integer
            Get
                Return _DuplicatesCount
            End Get
            Set(ByVal value As Integer)
                _DuplicatesCount = value
            End Set
        End Property

        Public Property FirstCustomer() As String
            Get
                Return _FirstCustomer
            End Get
            Set(ByVal value As String)
                _FirstCustomer = value
            End Set
        End Property

        ''' <summary>
        ''' Read-only; fixed at construction from the ids string passed to Add.
        ''' </summary>
        Public ReadOnly Property DuplicateCustomerIds() As String
            Get
                Return Me._DuplicateCustomerIds
            End Get
        End Property

        Public Property CutomerIdToBeUsed() As String
            Get
                Return Me._CutomerIdToBeUsed
            End Get
            Set(ByVal value As String)
                Me._CutomerIdToBeUsed = value
            End Set
        End Property
        Public ReadOnly Property CheckDuplicateHousehold() As Boolean
            Get
                Return Me._CheckDuplicateHousehold
            End Get
        End Property
    End Class
    <Serializable>
    Public Class DuplicateCustomerSelectedIssue
        Inherits IssueBase
        Private _DuplicateCustomerId As String = ""
        Public Sub New(BusinessObject As CALNENIX.API.CustomerInfo.ICustomer, pStrDupCustomerId As String)
            ' Information severity: this records which duplicate the user picked rather than
            ' blocking the save.
            MyBase.New(BusinessObject, , IssueSeverityEnum.Information, Nothing, False, "Duplicate customer selected to continue.")
            _DuplicateCustomerId = pStrDupCustomerId
        End Sub
        ''' <summary>
        ''' Settable after construction, so the chosen id can be changed without raising a new
        ''' issue.
        ''' </summary>
        Public Property DuplicateCustomerId() As String
            Get
                Return _DuplicateCustomerId
            End Get
            Set(ByVal value As String)
                _DuplicateCustomerId = value
            End Set
        End Property
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return $"{BusinessObject.Guid}:{GetType(DuplicateCustomerSelectedIssue).FullName}:"
        End Function

        ''' <summary>
        ''' The id is stored only on the add path; removal is by the object's key alone.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, pStrDupCustomerId As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DuplicateCustomerSelectedIssue(BusinessObject, pStrDupCustomerId))
            Else
                BusinessObject.ValidationIssues.Remove(DuplicateCustomerSelectedIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class
    <Serializable()> _
        Public Class CustomerYesNoIssueBase
        Inherits YesNoIssue

        ''' <summary>
        ''' Makes Yes the default response for every subclass that uses this constructor, looking it
        ''' up in Responses by the Yes response.
        ''' </summary>
        Public Sub New(BusinessObject As BusinessObject, Optional ByVal Key As String = "", Optional ByVal Reference As Object = Nothing)
            MyBase.New(BusinessObject, Key, Reference)

            Responses.DefaultResponse = Responses.Item(StandardResponseEnum.Yes)
        End Sub

        ''' <summary>
        ''' This overload passes the subsystem, message id and parameters to YesNoIssue and does not
        ''' set a default response.
        ''' </summary>
        Public Sub New(BusinessObject As BusinessObject, Key As String, Reference As Object, Subsystem As String, MessageId As Integer, ParamArray Parameters() As String)
            MyBase.New(BusinessObject, Key, Reference, Subsystem, MessageId, Parameters)
        End Sub


    End Class

    ''' <summary>
    ''' CustomerSegmentationAlreadyExistIssue
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable>
    Public Class CustomerSegmentationAlreadyExistIssue
        Inherits IssueBase

        ''' <summary>
        ''' Error with caller-supplied text, like SSO_GenericErrorIssue.
        ''' </summary>
        Public Sub New(BusinessObject As IBusinessObject, Message As String)
            ' The message needs to be passed in the constructor as the message is database specific
            ' and we don't have the message in English
            MyBase.New(BusinessObject, , IssueSeverityEnum.Error, , , Message)
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CustomerSegmentationAlreadyExistIssue).FullName)
        End Function

        ''' <summary>
        ''' Message is used only when adding; removal is by key.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject, Message As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CustomerSegmentationAlreadyExistIssue(BusinessObject, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' BlankSegmentSpecifiedIssue
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    Public Class BlankSegmentSpecifiedIssue
        Inherits IssueBase

        Public Sub New(BusinessOjbect As IBusinessObject)
            ' The base gets no message; it is assigned at the end of the constructor.
            MyBase.New(BusinessOjbect, , IssueSeverityEnum.Error, , , )

            Dim sb As New StringBuilder
            With sb
                .Append("If 'Create Segment Member Records' is checked, 'Rule', 'Qualifier 1' or 'Qualifier 2' can not be null.")
                .Append(Environment.NewLine)
            End With

            ' The stored message ends with a line break after the single sentence.
            Message = sb.ToString
        End Sub

        Public Shared Function GetKey(BusinessOjbect As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessOjbect.Guid, GetType(BlankSegmentSpecifiedIssue).FullName)
        End Function

        ''' <summary>
        ''' The collection is supplied by the caller; the key comes from BusinessObject.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, IssuesCollection As IIssuesCollection, BusinessObject As IBusinessObject)
            If Expression Then
                IssuesCollection.Add(New BlankSegmentSpecifiedIssue(BusinessObject))
            Else
                IssuesCollection.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' SegmentWithMembersDisabledIssue , When an existing segment is disabled
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    Public Class SegmentWithMembersDisabledIssue
        Inherits CustomerYesNoIssueBase

        Private _Rule As String
        Private _Description As String
        Private _Qualifier1 As String

        Private _Qualifier2 As String

        ''' <summary>
        ''' Keeps the segment definition so the Message getter can rebuild the text, and stores the
        ''' object itself as the issue's Reference.
        ''' </summary>
        Public Sub New(BusinessObject As IBusinessObject, Rule As String, Description As String, Qualifier1 As String, Qualifier2 As String)
            MyBase.New(BusinessObject)

            _Rule = Rule
            _Description = Description
            _Qualifier1 = Qualifier1
            _Qualifier2 = Qualifier2
            Reference = BusinessObject
        End Sub

        Public ReadOnly Property Rule As String
            Get
                Return _Rule
            End Get
        End Property

        Public ReadOnly Property Description As String
            Get
                Return _Description
            End Get
        End Property

        Public ReadOnly Property Qualifier1 As String
            Get
                Return _Qualifier1
            End Get
        End Property

        Public ReadOnly Property Qualifier2 As String
            Get
                Return _Qualifier2
            End Get
        End Property

        ''' <summary>
        ''' Recomputed from the stored fields on every read, and assignments are discarded, so the
        ''' message always reflects the values given at construction. For Rule "R1", Description
        ''' "D", Qualifier1 "A", Qualifier2 "B" the text is the two question sentences, a line
        ''' break, then "Segment Definition-- Rule=R1, Description=D, Qualifier 1=A, Qualifier 2=B".
        ''' </summary>
        Public Overrides Property Message As String
            Get
                Dim sb As New StringBuilder
                With sb
                    .Append("Members exist for this Segment definition. ")
                    .Append("Do you want to turn off Segmentation?")
                    .Append(Environment.NewLine)
                    .Append("Segment Definition-- ")

                    ' Rule is read from the field and the others through the properties; both
                    ' return the same stored values.
                    .Append(String.Format("Rule={0}", _Rule))
                    .Append(String.Format(", Description={0}", Description))
                    .Append(String.Format(", Qualifier 1={0}", Qualifier1))
                    .Append(String.Format(", Qualifier 2={0}", Qualifier2))
                End With

                Return sb.ToString
            End Get
            Set(value As String)
                ' The message is not set again so that the configured message is used.
            End Set
        End Property

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SegmentWithMembersDisabledIssue).FullName)
        End Function

        ''' <summary>
        ''' Definition values are used only to build a new issue; the False branch removes by key
        ''' alone.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, IssuesCollection As IIssuesCollection, BusinessObject As IBusinessObject,
                                 Rule As String, Description As String, Qualifier1 As String, Qualifier2 As String)
            If Expression Then
                IssuesCollection.Add(New SegmentWithMembersDisabledIssue(BusinessObject, Rule, Description, Qualifier1, Qualifier2))
            Else
                IssuesCollection.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' SegmentChangeWithMembersIssue,When an existing segment definition is modified and members exists
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    Public Class SegmentChangeWithMembersIssue
        Inherits CustomerYesNoIssueBase

        Private _Rule As String
        Private _Description As String
        Private _Qualifier1 As String
        Private _Qualifier2 As String

        ''' <summary>
        ''' Same storage and Reference assignment as SegmentWithMembersDisabledIssue; only the
        ''' message wording differs.
        ''' </summary>
        Public Sub New(BusinessObject As IBusinessObject, Rule As String, Description As String, Qualifier1 As String, Qualifier2 As String)
            MyBase.New(BusinessObject)

            _Rule = Rule
            _Description = Description
            _Qualifier1 = Qualifier1
            _Qualifier2 = Qualifier2
            Reference = BusinessObject
        End Sub

        Public ReadOnly Property Rule As String
            Get
                Return _Rule
            End Get
        End Property

        Public ReadOnly Property Description As String
            Get
                Return _Description
            End Get
        End Property

        Public ReadOnly Property Qualifier1 As String
            Get
                Return _Qualifier1
            End Get
        End Property

        Public ReadOnly Property Qualifier2 As String
            Get
                Return _Qualifier2
            End Get
        End Property

        ''' <summary>
        ''' Built the same way as the disabled-segment message but labelled "New Segment
        ''' Definition", since the values are the changed definition. The setter drops assignments
        ''' so this text always wins.
        ''' </summary>
        Public Overrides Property Message As String
            Get
                Dim sb As New StringBuilder
                With sb
                    .Append("Members exist for this Segment definition. ")
                    .Append("Do you want to coninue with change?")
                    .Append(Environment.NewLine)
                    .Append("New Segment Definition-- ")

                    .Append(String.Format("Rule={0}", _Rule))
                    .Append(String.Format(", Description={0}", Description))
                    .Append(String.Format(", Qualifier 1={0}", Qualifier1))
                    .Append(String.Format(", Qualifier 2={0}", Qualifier2))
                End With

                Return sb.ToString
            End Get
            Set(value As String)
                ' The message is not set again so that the configured message is used.
            End Set
        End Property

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SegmentChangeWithMembersIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds with the new definition when True; removes by the object's key when False.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, IssuesCollection As IIssuesCollection, BusinessObject As IBusinessObject,
                                 Rule As String, Description As String, Qualifier1 As String, Qualifier2 As String)
            If Expression Then
                IssuesCollection.Add(New SegmentChangeWithMembersIssue(BusinessObject, Rule, Description, Qualifier1, Qualifier2))
            Else
                IssuesCollection.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class
    ''' <summary>
    ''' InvalidSegmentSpecifiedIssue
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    Public Class InvalidSegmentSpecifiedIssue
        Inherits IssueBase

        ''' <summary>
        ''' No Assert is declared, so callers add and remove this issue themselves, using GetKey for
        ''' removal.
        ''' </summary>
        Public Sub New(BusinessOjbect As IBusinessObject, pSegmentRule As String, pSegmentQualifier1 As String, pSegmentQualifier2 As String)
            MyBase.New(BusinessOjbect, , IssueSeverityEnum.Error, , , )

            ' Produces a header line, a blank line, and one line each for the rule and the two
            ' qualifiers, each ending in a line break.
            Dim sb As New StringBuilder
            With sb
                .Append("Invalid Segment Specified.")
                .Append(Environment.NewLine)
                .Append(Environment.NewLine)
                .Append(String.Format("Rule={0}", pSegmentRule))
                .Append(Environment.NewLine)
                .Append(String.Format("Qualifier 1={0}", pSegmentQualifier1))
                .Append(Environment.NewLine)
                .Append(String.Format("Qualifier 2={0}", pSegmentQualifier2))
                .Append(Environment.NewLine)
            End With

            Message = sb.ToString
        End Sub

        Public Shared Function GetKey(BusinessOjbect As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessOjbect.Guid, GetType(InvalidSegmentSpecifiedIssue).FullName)
        End Function
    End Class
    ''' <summary>
    ''' SegmentControKeysAreEmptyIssue, When segmentrule is selected and none of the Segment control keys is selected
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    Public Class SegmentControKeysAreEmptyIssue
        Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject)
            ' Fixed Error text; the check that all control keys are blank is done by the caller.
            MyBase.New(BusinessObject, , IssueSeverityEnum.Error, , , "Atleast one of the Segment Controls Keys (Organization, User ID or Customer ID) must be specified. ")
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SegmentControKeysAreEmptyIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds on True and removes by key on False, against the object's own ValidationIssues.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New SegmentControKeysAreEmptyIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class
    ''' <summary>
    ''' InvalidCustomerKeysSpecified
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    Public Class InvalidCustomerKeysSpecified
        Inherits IssueBase

        ''' <summary>
        ''' Receives its key from the caller instead of building one, and passes the object again as
        ''' the fourth base argument; no GetKey is declared, so whoever removes it has to reuse that
        ''' key.
        ''' </summary>
        Public Sub New(BusinessObject As IBusinessObject, Key As String, MasterCustomerID As String, SubCustomerID As Integer, pContextOfCustomer As String)
            MyBase.New(BusinessObject, Key, IssueSeverityEnum.Error, BusinessObject, False)

            ' For context "Bill To", master "M1" and sub 0 the message is "Invalid Bill To
            ' Customer ID Specified M1,0".
            Message = $"Invalid {pContextOfCustomer} Customer ID Specified {MasterCustomerID},{SubCustomerID.ToString}"
        End Sub
    End Class
    <Serializable()>
    Public Class GetRecalculateConfirmationForRenewedOrders
        Inherits IssueBase

        ''' <summary>
        ''' The base gets Nothing, so this issue is not tied to any single business object; the
        ''' collection argument is not stored.
        ''' </summary>
        Public Sub New(BusinessObjectCollection As IBusinessObjectCollection)
            MyBase.New(Nothing)
            ' Make sure that this issue is in warning severity
            Me.Severity = IssueSeverityEnum.Warning

            ' The response is required, the user must select Yes or No
            Me.ResponseRequired = True

            Me.Caption = "Confirmation for recalculation of proforma order Issue"
            Me.Message = "There are renewed Proforma order for this customer. Do you wish to recalculate the order for this customer?"

            ' Yes recalculates now; No leaves the renewed orders as they are. The default is then
            ' set to index 0.
            Responses.Add(New IssueResponse(StandardResponseEnum.Yes, , "Recalcualte order to reflect changes to basis history of this customer"))

            ' By setting this response as the default,
            ' the [OK] button in the validation form will use the text as the label of the button
            Responses.DefaultResponse = Responses.Item(0)
            Responses.Add(New IssueResponse(StandardResponseEnum.No, , "Do not realculate order at this time."))
        End Sub

        ''' <summary>
        ''' The argument is not used, so every collection gets the same key, with no Guid part ahead
        ''' of the type name.
        ''' </summary>
        Public Shared Function GetKey(BusinessObjectCollection As IBusinessObjectCollection) As String
            Return $"{""}:{GetType(GetRecalculateConfirmationForRenewedOrders).FullName}:"
        End Function
        ''' <summary>
        ''' A Nothing collection makes this a no-op in both branches, since there is nowhere to add
        ''' or remove the issue.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, BusinessObjectCollection As IBusinessObjectCollection)
            Dim strKey As String = GetRecalculateConfirmationForRenewedOrders.GetKey(BusinessObjectCollection)
            If BusinessObjectCollection IsNot Nothing Then
                If Expression Then
                    BusinessObjectCollection.ValidationIssues.Add(New GetRecalculateConfirmationForRenewedOrders(BusinessObjectCollection))
                ElseIf BusinessObjectCollection.ValidationIssues.Contains(strKey) Then
                    BusinessObjectCollection.ValidationIssues.Remove(strKey)
                End If
            End If
        End Sub
    End Class
    ''' <summary>
    ''' UpdateSubCustomerStatusToReflectMasterCustomerStatus
    ''' </summary>
    <Serializable()>
    Partial Public Class UpdateSubCustomerStatusToReflectMasterCustomerStatusIssue
        Inherits CustomerYesNoIssueBase

        Public Sub New(ByVal Customer As CALNENIX.API.CustomerInfo.ICustomer)
            ' The customer is converted to the concrete BusinessObject class required by the
            ' Yes/No base, then the message is replaced with the status question.
            MyBase.New(CType(Customer, BusinessObject))
            Message = "The master customer's status has changed. Do you want the sub customers to take the same status?"
        End Sub

        Public Shared Function GetKey(Customer As CALNENIX.API.CustomerInfo.ICustomer) As String
            Return $"{Customer.Guid}:{GetType(UpdateSubCustomerStatusToReflectMasterCustomerStatusIssue).FullName}:"
        End Function

        ''' <summary>
        ''' Adds to the supplied collection on True; removes by the customer's key on False.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, IssuesCollection As IIssuesCollection, Customer As CALNENIX.API.CustomerInfo.ICustomer)
            If Expression Then
                IssuesCollection.Add(New UpdateSubCustomerStatusToReflectMasterCustomerStatusIssue(Customer))
            Else
                IssuesCollection.Remove(GetKey(Customer))
            End If
        End Sub

    End Class
    <Serializable()>
    Public Class AddressEditsNotAllowedIssue
        Inherits IssueBase
        Public Sub New(BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddress)
            ' Fixed Error text raised against an address record.
            MyBase.New(BusinessObject, , IssueSeverityEnum.Error, , , "Edits on address not allowed")
        End Sub

        Public Shared Function GetKey(BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddress) As String
            Return $"{BusinessObject.Guid}:{GetType(AddressEditsNotAllowedIssue).FullName}:"
        End Function

        ''' <summary>
        ''' The collection comes from the caller; the key is built from the address.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, IssuesCollection As IIssuesCollection, BusinessObject As CALNENIX.API.CustomerInfo.ICustomerAddress)
            If Expression Then
                IssuesCollection.Add(New AddressEditsNotAllowedIssue(BusinessObject))
            Else
                IssuesCollection.Remove(AddressEditsNotAllowedIssue.GetKey(BusinessObject))
            End If
        End Sub

    End Class
    <Serializable>
    Public Class CreditCardVerificationIssue
        Inherits IssueBase

        ''' <summary>
        ''' The message is the error text from the card verification, passed through unchanged.
        ''' </summary>
        Public Sub New(BusinessObject As CALNENIX.API.CustomerInfo.ICustomerCreditCard, CreditCardVerificationErrorMessage As String)
            MyBase.New(BusinessObject, , IssueSeverityEnum.Error, , , CreditCardVerificationErrorMessage)
        End Sub

        Public Shared Function GetKey(BusinessObject As CALNENIX.API.CustomerInfo.ICustomerCreditCard) As String
            Return $"{BusinessObject.Guid}:{GetType(CreditCardVerificationIssue).FullName}:"
        End Function
        ''' <summary>
        ''' The verification message is used only when adding; removal is by the card's key.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, IssuesCollection As IIssuesCollection, BusinessObject As CALNENIX.API.CustomerInfo.ICustomerCreditCard, CreditCardVerificationErrorMessage As String)
            If Expression Then
                IssuesCollection.Add(New CreditCardVerificationIssue(BusinessObject, CreditCardVerificationErrorMessage))
            Else
                IssuesCollection.Remove(CreditCardVerificationIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' ValueShouldBeGreaterOrEqual issue
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    Partial Public Class ValueShouldBeGreaterOrEqualIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Value1 As String, ByVal Value2 As String)
            ' For Value1 "End Date" and Value2 "Start Date" the message reads "End Date should be
            ' greater than or equal to Start Date."; the comparison itself is made by the caller.
            MyBase.New(BusinessObject, , IssueSeverityEnum.Error, Nothing, False, $"{Value1} should be greater than or equal to {Value2}.")
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return $"{BusinessObject.Guid}:{GetType(ValueShouldBeGreaterOrEqualIssue).FullName}:"
        End Function

        ''' <summary>
        ''' Only one such issue can be keyed per object, since the key does not include the two
        ''' values.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, IssuesCollection As IIssuesCollection, BusinessObject As IBusinessObject, Value1 As String, Value2 As String)
            If Expression Then
                IssuesCollection.Add(New ValueShouldBeGreaterOrEqualIssue(BusinessObject, Value1, Value2))
            Else
                IssuesCollection.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class
    ''' <summary>
    ''' CustomerIDIsNotAValidCompanyIssue
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable>
    Partial Public Class CustomerIDIsNotAValidCompanyIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal CompanyMasterCustomerID As String, ByVal CompanySubCustomerID As Integer)
            ' For company "C100" and sub id 2 the message reads "C100-2 is not a valid company."
            MyBase.New(BusinessObject, , IssueSeverityEnum.Error, Nothing, False, $"{CompanyMasterCustomerID}-{CompanySubCustomerID} is not a valid company.")
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return $"{BusinessObject.Guid}:{GetType(CustomerIDIsNotAValidCompanyIssue).FullName}:"
        End Function

        ''' <summary>
        ''' The company ids shape only the message; the key depends on BusinessObject alone.
        ''' </summary>
        Public Shared Sub Assert(Expression As Boolean, IssuesCollection As IIssuesCollection, BusinessObject As IBusinessObject, CompanyMasterCustomerID As String, CompanySubCustomerID As Integer)
            If Expression Then
                IssuesCollection.Add(New CustomerIDIsNotAValidCompanyIssue(BusinessObject, CompanyMasterCustomerID, CompanySubCustomerID))
            Else
                IssuesCollection.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
