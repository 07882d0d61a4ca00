''' <summary>
''' The example host. It does SolidWorks' part and no more: it makes the SolidWorks stand-in, creates
''' the add-in by its ProgId and connects it. With no argument it lists the command items; with a
''' menu name it clicks that command and prints what the click made.
''' </summary>
Module Program

    Function Main(Args As String()) As Integer
        Dim App As New SldWorks
        Dim Addin As SwAddin = CType(SldWorks.CreateObject("SolidWorks.IxraRix.Utilities.SwAddin"), SwAddin)
        Addin.ConnectToSW(App, 1)

        If Args.Length = 0 Then
            For Each Item As CommandItem In App.GetCommandManager(1).CommandGroups.Values.SelectMany(Function(g) g.Items)
                Console.WriteLine("{0} - {1}", Item.Name, Item.Hint)
            Next
            Return 0
        End If

        Try
            App.ClickCommand(Args(0))
        Catch ex As ArgumentException
            Console.Error.WriteLine(ex.Message)
            Return 1
        End Try

        If App.ActivePage IsNot Nothing Then Console.WriteLine("Page: " & App.ActivePage.Title)
        For Each Doc As ModelDoc2 In App.GetDocuments()
            Console.WriteLine("Document: {0} (type {1})", Doc.GetTitle(), Doc.GetType())
            Dim Feat As Feature = Doc.FirstFeature()
            While Feat IsNot Nothing
                Console.WriteLine("  Feature: {0} ({1})", Feat.Name, Feat.GetTypeName2())
                Feat = Feat.GetNextFeature()
            End While
            If TypeOf Doc Is PartDoc AndAlso Doc.GetBodies2(-1, False) IsNot Nothing Then
                For Each Body As Body2 In Doc.GetBodies2(-1, False)
                    Console.WriteLine("  Body: {0} x {1} x {2} mm", Extent(Body, 0), Extent(Body, 1), Extent(Body, 2))
                Next
            End If
        Next
        For Each Message As String In App.Messages
            Console.WriteLine("Message: " & Message)
        Next
        Addin.DisconnectFromSW()
        Return 0
    End Function

    ''' <summary>The body's size along axis 0 (X), 1 (Y) or 2 (Z), in mm, from its extreme points.</summary>
    Private Function Extent(Body As Body2, Axis As Integer) As Double
        Dim Dir(2) As Double, Max(2) As Double, Min(2) As Double
        Dir(Axis) = 1
        Body.GetExtremePoint(Dir(0), Dir(1), Dir(2), Max(0), Max(1), Max(2))
        Body.GetExtremePoint(-Dir(0), -Dir(1), -Dir(2), Min(0), Min(1), Min(2))
        Return Math.Round((Max(Axis) - Min(Axis)) * 1000, 3)
    End Function

End Module
