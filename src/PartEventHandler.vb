' Listens to one part document's events for the add-in: Init stores the add-in, application and
' part, also as the base document, and the part's destroy event detaches the handlers.
Imports SolidWorks.Interop

Public Class PartEventHandler ' SW2016
  Inherits DocumentEventHandler ' SW2016

  Private WithEvents iPart As SldWorks.PartDoc

  Public Overrides Function Init(ByVal sw As SldWorks.SldWorks _
        , ByVal addin As SwAddin _
        , ByVal model As SldWorks.ModelDoc2) As Boolean
    userAddin = addin
    iPart = model
    iDocument = iPart
    iSwApp = sw
    Return True
  End Function

  Public Function PartDoc_DestroyNotify() As Integer Handles iPart.DestroyNotify
    DetachEventHandlers()
    Return 1
  End Function

  Public Function PartDoc_NewSelectionNotify() As Integer Handles iPart.NewSelectionNotify
    Return 1
  End Function
End Class
