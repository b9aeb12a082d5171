Option Explicit On
Option Infer Off
Option Strict On

Imports CALNENIX.API
Imports CALNENIX.API.Core


Namespace CommitteeInfo

  Partial Public Class CommitteeStructureDetails 

    Inherits BusinessObjectCollection 
    Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetails

#Region " Get New "

    Public Overridable Shadows Function [New]() As CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetails.New
      ' Shadows hides the base New; the CType throws InvalidCastException if BaseCreateNew
      ' returns an object lacking ICommitteeStructureDetail.
      Return CType(Me.BaseCreateNew, CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail)
    End Function

#End Region


End Class

End Namespace
