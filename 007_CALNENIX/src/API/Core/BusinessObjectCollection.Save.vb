Imports System.ComponentModel
Imports CALNENIX.Common
Imports TL = Milerel.DataServices.Common

Namespace API.Core

    Partial Public MustInherit Class BusinessObjectCollection
        Inherits System.ComponentModel.BindingList(Of IBusinessObject)

#Region "Events"

        ''' <summary>
        ''' Used by the UI to modify the save command and validate the object prior
        ''' to having the DAL call the BOL.  
        ''' </summary>
        ''' <remarks></remarks>
        Public Event BeforeSave As IBusinessObjectCollection.BeforeSaveEventHandler Implements IBusinessObjectCollection.BeforeSave


        ''' <summary>
        ''' Counterpart of BeforeSave, declared with the IBusinessObjectCollection handler type so
        ''' subscribers can attach through the interface as well as the class.
        ''' </summary>
        Public Event AfterSave As IBusinessObjectCollection.AfterSaveEventHandler Implements IBusinessObjectCollection.AfterSave
#End Region

    End Class

End Namespace
