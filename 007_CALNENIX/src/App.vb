Namespace Global

  ''' <summary>
  ''' The parts write Global.App for the shared members of ApplicationFacade (the same members
  ''' [Global].App reaches).
  ''' </summary>
  Public NotInheritable Class App
    Inherits CALNENIX.API.Core.ApplicationFacade
  End Class

End Namespace
