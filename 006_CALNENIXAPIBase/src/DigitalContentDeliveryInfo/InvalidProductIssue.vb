' Six validation issue types share one pattern. Each derives from IssueBase, builds itself with
' Error severity and a fixed user-facing message, and exposes a shared GetKey and Assert. A caller
' works out whether a problem exists and passes that result to Assert, which either adds a new
' issue to the object's ValidationIssues or removes the entry found under GetKey. Every key pairs
' the object's Guid with the issuing class's type name, so two classes on one object, or one class
' on two objects, never share a key. Nothing here clears an issue unless Assert is called again
' with False.
Option Strict On
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace DigitalContentDeliveryInfo

  ''' <summary>
  ''' Each issue in this file is keyed by Guid and type name, giving one per object per type. Assert
  ''' adds it when the expression is True and removes it by key otherwise.
  ''' </summary>
  <Serializable()>
  Public Class InvalidProductIssue
    Inherits IssueBase

#Region " Constructors "

    Public Sub New(ByVal BusinessObject As IBusinessObject)
      ' The base receives the object, an empty string, Error severity, Nothing and False, then the
      ' message; only the message differs among the six classes.
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Product specified. The Product must belong to ECD subsystem.")
    End Sub

#End Region

#Region " Shared Functions "

    ''' <summary>
    ''' For an object whose Guid is g, the key is g, a colon, the namespace-qualified name of
    ''' InvalidProductIssue, and a closing colon; any code that builds this key by hand must include
    ''' that trailing colon.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidProductIssue).FullName)
    End Function

    ''' <summary>
    ''' Expression means the problem exists, not that the value is valid: True adds an issue, so
    ''' callers pass the failing test itself.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
      If Expression = True Then
        BusinessObject.ValidationIssues.Add(New InvalidProductIssue(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub

#End Region
  End Class

  ''' <summary>
  ''' Raised from the FileName setter, not from Validate, so it changes only when FileName is
  ''' assigned.
  ''' </summary>
  <Serializable()>
  Public Class FileNameIssue
    Inherits IssueBase

#Region " Constructors "

    Public Sub New(ByVal BusinessObject As IBusinessObject)
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "File name cannot be specified if Product Type of the Product is not defined.")
    End Sub

#End Region

#Region " Shared Functions "

    ''' <summary>
    ''' GetType(FileNameIssue) names the class explicitly because the function is Shared; a copy of
    ''' this class that kept the old type argument would remove another class's issue instead of its
    ''' own.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(FileNameIssue).FullName)
    End Function

    ''' <summary>
    ''' Add and Remove act only on this object's own ValidationIssues, so asserting on one object
    ''' leaves issues on other objects as they are.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
      If Expression = True Then
        BusinessObject.ValidationIssues.Add(New FileNameIssue(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub

#End Region
  End Class

  ''' <summary>
  ''' Raised in Validate from IsValidToDateValid. An empty ValidTo never raises it.
  ''' </summary>
  <Serializable()>
  Public Class InvalidValidToDateIssue
    Inherits IssueBase

#Region " Constructors "

    Public Sub New(ByVal BusinessObject As IBusinessObject)
      ' The two-date comparison the message describes is not made here; the caller makes it and
      ' passes the outcome as Expression.
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Valid To must be greater than or equals to Valid From Date and Product Available Date.")
    End Sub

#End Region

#Region " Shared Functions "

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidValidToDateIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
      If Expression = True Then
        BusinessObject.ValidationIssues.Add(New InvalidValidToDateIssue(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub

#End Region
  End Class

  ''' <summary>
  ''' Raised in Validate when limited downloads has neither a download count nor a complete time
  ''' limit.
  ''' </summary>
  <Serializable()>
  Public Class DownloadsAllowedIssue
    Inherits IssueBase

#Region " Constructors "

    Public Sub New(ByVal BusinessObject As IBusinessObject)
      ' The message is general, so the condition that raises it exists only in the calling code.
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Limits are not defined on the setup.")
    End Sub

#End Region

#Region " Shared Functions "

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DownloadsAllowedIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
      If Expression = True Then
        BusinessObject.ValidationIssues.Add(New DownloadsAllowedIssue(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub

#End Region
  End Class

  <Serializable()>
  Public Class CopyrightTextIssue
    Inherits IssueBase

#Region " Constructors "

    Public Sub New(ByVal BusinessObject As IBusinessObject)
      ' The caller decides when display is on but the text is missing; this class holds only the
      ' message and the key.
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Copyright text must be defined if Display copyright is true.")
    End Sub

#End Region

#Region " Shared Functions "

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CopyrightTextIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
      If Expression = True Then
        BusinessObject.ValidationIssues.Add(New CopyrightTextIssue(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub

#End Region
  End Class

  ''' <summary>
  ''' Raised on every read of CanDelete, and cleared by a read that finds no active order.
  ''' </summary>
  <Serializable()>
  Public Class DCDProductCannotBeDeleted
    Inherits IssueBase

#Region " Constructors "

    Public Sub New(ByVal BusinessObject As IBusinessObject)
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "File cannot be deleted as an active order exists for this file.")
    End Sub

#End Region

#Region " Shared Functions "

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DCDProductCannotBeDeleted).FullName)
    End Function

    ''' <summary>
    ''' Whether deletion is blocked is decided outside this class; in this code, calling Assert with
    ''' False is the only way to clear the entry.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
      If Expression = True Then
        BusinessObject.ValidationIssues.Add(New DCDProductCannotBeDeleted(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub

#End Region
  End Class

End Namespace
