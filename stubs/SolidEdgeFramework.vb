' A stand-in for Solid Edge's framework API (Solid Edge is a CAD system and is not rebuilt here):
' only the types and members that LinesToSpline uses, doing the plain work.

Namespace SolidEdgeFramework

    Public Enum DocumentTypeConstants
        igPartDocument = 1
        igDraftDocument = 2
        igAssemblyDocument = 3
    End Enum

    Public Class Application
        Public Property ActiveDocument As Object
        Public Property ActiveEnvironment As String
    End Class

    Public Class SolidEdgeDocument
        Public Property Type As DocumentTypeConstants
        Public Property SelectSet As New SelectSet
        Public Property UnitsOfMeasure As New UnitsOfMeasure
    End Class

    Public Class SelectSet
        Implements IEnumerable

        Public ReadOnly Items As New List(Of Object)

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        ' Counted from 1.
        Public Function Item(ByVal Index As Integer) As Object
            Return Items(Index - 1)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function

        ' Removes the selected items and prints what was deleted.
        Public Sub Delete()
            For Each oItem As Object In Items
                Console.WriteLine("Deleted " & oItem.ToString())
            Next
            Items.Clear()
        End Sub
    End Class

    Public Class UnitsOfMeasure
        Public Function ParseUnit(ByVal UnitType As Integer, ByVal Text As String) As Double
            Return Val(Text)
        End Function
    End Class

End Namespace
