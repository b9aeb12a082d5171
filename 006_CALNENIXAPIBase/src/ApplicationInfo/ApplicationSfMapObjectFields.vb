' Extends the generated ApplicationSfMapObjectFields collection so that every way of loading it
' first applies the same two-key ascending sort. Each Fill override calls the private SetOrder and
' then passes its arguments unchanged to the matching base overload. Which records are loaded is
' therefore decided entirely by the base, and the ordering step is the only addition. The
' constructors forward to the base.
Imports System
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace ApplicationInfo
  ''' <summary>
  ''' Every Fill overload calls SetOrder before the base Fill, so the ordering applies whichever
  ''' overload loads the list. Any new overload must do the same.
  ''' </summary>
  <Serializable()> Public Class ApplicationSfMapObjectFields
    Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationSfMapObjectFields


    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub
    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' IgnoreContext is passed straight through, and the sort step is the only thing added.
    ''' </summary>
    Public Overloads Overrides Sub Fill(ByVal IgnoreContext As Boolean)
      SetOrder()
      MyBase.Fill(IgnoreContext)
    End Sub

    Public Overrides Sub Fill()
      SetOrder()
      MyBase.Fill()
    End Sub

    ''' <summary>
    ''' Append defaults to False here and is forwarded as given, so callers that omit it get a
    ''' non-appending load from the base.
    ''' </summary>
    Public Overloads Overrides Sub Fill(ByVal IgnoreContext As Boolean, ByVal ForceFromDatabase As Boolean, Optional ByVal Append As Boolean = False)
      SetOrder()
      MyBase.Fill(IgnoreContext, ForceFromDatabase, Append)
    End Sub

    Public Overloads Overrides Sub Fill(ByVal IgnoreContext As Boolean, ByVal NewFilter As CALNENIX.API.Core.IFilterItem, ByVal IgnoreParentContext As Boolean)
      SetOrder()
      MyBase.Fill(IgnoreContext, NewFilter, IgnoreParentContext)
    End Sub
    Public Overloads Overrides Sub Fill(ByVal IgnoreContext As Boolean, ByVal NewFilter As CALNENIX.API.Core.IFilterItem, ByVal IgnoreParentContext As Boolean, ByVal Append As Boolean)
      SetOrder()
      MyBase.Fill(IgnoreContext, NewFilter, IgnoreParentContext, Append)
    End Sub

    ''' <summary>
    ''' The single id is passed through unchanged, and the sort is still set up even for this
    ''' single-id load.
    ''' </summary>
    Public Overloads Overrides Sub Fill(ByVal ApplicationSfMapObjectFieldId As Long)
      SetOrder()
      MyBase.Fill(ApplicationSfMapObjectFieldId)
    End Sub

    Public Overrides Sub Fill(ByVal SourceCollection As CALNENIX.API.Core.IBusinessObjectCollection)
      SetOrder()
      MyBase.Fill(SourceCollection)
    End Sub

    Public Overrides Sub Fill(ByVal UniqueKey As CALNENIX.API.Core.IObjectKey)
      SetOrder()
      MyBase.Fill(UniqueKey)
    End Sub

    Public Overrides Sub Fill(ByVal KeyList() As CALNENIX.API.Core.IObjectKey)
      SetOrder()
      MyBase.Fill(KeyList)
    End Sub

    Public Overrides Sub Fill(ByVal SearchObject As CALNENIX.API.Core.SearchObject)
      SetOrder()
      MyBase.Fill(SearchObject)
    End Sub

    ''' <summary>
    ''' Sorts by ApplicationSfMapObjectId and then by DisplayOrder.
    ''' </summary>
    Private Sub SetOrder()
      ' The two calls run in this order every time. Swapping them would make
      ' ApplicationSfMapObjectId the key that is sorted last instead of DisplayOrder.
      MyBase.Sort("ApplicationSfMapObjectId", ListSortDirection.Ascending)
      MyBase.Sort("DisplayOrder", ListSortDirection.Ascending)
    End Sub

  End Class
End Namespace
