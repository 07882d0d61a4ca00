Imports SolidWorks.Interop.sldworks

''' <summary>
''' Speeds a document up for a batch of sketch work and puts back exactly what it changed.
''' </summary>
Public Class SWGeneralToolkit
    Private private_AddToDB As Boolean
    Private private_DisplayWhenAdded As Boolean

    ''' <summary>
    ''' Saves the sketch manager's AddToDB and DisplayWhenAdded, then adds straight to the database
    ''' without displaying each entity.
    ''' </summary>
    Public Sub IncreasePerformance(ByVal Part As ModelDoc2)
        private_AddToDB = Part.SketchManager.AddToDB
        private_DisplayWhenAdded = Part.SketchManager.DisplayWhenAdded
        Part.SketchManager.AddToDB = True
        Part.SketchManager.DisplayWhenAdded = False
    End Sub

    ''' <summary>
    ''' Restores the values saved by IncreasePerformance.
    ''' </summary>
    Public Sub RestorePerformance(ByVal Part As ModelDoc2)
        Part.SketchManager.AddToDB = private_AddToDB
        Part.SketchManager.DisplayWhenAdded = private_DisplayWhenAdded
    End Sub
End Class
