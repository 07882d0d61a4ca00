Imports SolidWorks.Interop

''' <summary>
''' Base of the per-document event handlers (PartEventHandler). It keeps the document, the host and
''' the add-in, and takes itself off the add-in's list when its events are detached.
''' </summary>
Public Class DocumentEventHandler
  Protected iDocument As SldWorks.ModelDoc2
  Protected iSwApp As SldWorks.SldWorks
  Protected userAddin As SwAddin

  Public Overridable Function Init(ByVal sw As SldWorks.SldWorks _
        , ByVal addin As SwAddin _
        , ByVal model As SldWorks.ModelDoc2) As Boolean
    userAddin = addin
    iDocument = model
    iSwApp = sw
    Return True
  End Function

  Public Overridable Function AttachEventHandlers() As Boolean
    Return True
  End Function

  ''' <summary>
  ''' Removes this handler from the add-in's list of open documents.
  ''' </summary>
  Public Overridable Function DetachEventHandlers() As Boolean
    userAddin.DetachModelEventHandler(iDocument)
    Return True
  End Function
End Class
