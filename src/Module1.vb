' Turns a selection of 2D lines in Solid Edge into one B-spline curve through their points, then
' offers to delete the lines. Main attaches to the running application and accepts only a Part
' document in the LayoutInPart environment or a Draft document. It also requires a selection of at
' least three items, all of them lines. It collects the first line's start point and every line's
' end point as a flat x, y list and hands that list to DrawSplineFromLines. Module fields carry
' the documents and units object between these routines, so Main must set them before drawing.
Imports System.Windows.Forms
Imports System.Linq

Module Module1

    Dim oApp As SolidEdgeFramework.Application
    Dim oDoc As SolidEdgeFramework.SolidEdgeDocument
    Dim oSel As SolidEdgeFramework.SelectSet
    Dim oDocD As SolidEdgeDraft.DraftDocument
    Dim oDocP As SolidEdgePart.PartDocument
    Dim oUoM As SolidEdgeFramework.UnitsOfMeasure

    Dim oSheet As SolidEdgeDraft.Sheet = Nothing

    Const sTitle As String = "Lines To Spline"

    <STAThread()>
    Sub Main()

        ' With this in place, a failing call below does not stop the macro, and Err.Number is read
        ' after drawing to decide whether to report failure.
        On Error Resume Next

        oApp = Runtime.InteropServices.Marshal.GetActiveObject("SolidEdge.Application")

        If oApp Is Nothing Then
            MessageBox.Show("Solid Edge should be running.", sTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End
        End If

        oDoc = oApp.ActiveDocument

        If oDoc Is Nothing Then
            MessageBox.Show("A document should be open.", sTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End
        End If

        If oDoc.Type = SolidEdgeFramework.DocumentTypeConstants.igPartDocument Then

            oDocP = oApp.ActiveDocument

            ' In a Part document the spline is added to the active sketch, so any other
            ' environment is refused.
            If Not oApp.ActiveEnvironment = "LayoutInPart" Then
                MessageBox.Show("Can be used in a ordered sketch only.", sTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End
            End If

        Else
            If oDoc.Type = SolidEdgeFramework.DocumentTypeConstants.igDraftDocument Then
                oDocD = oApp.ActiveDocument
            Else
                MessageBox.Show("Works in a Part or Draft document only.", sTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End
            End If
        End If

        Dim cPoints As New List(Of Double)

        Dim x1 As Double = 0 : Dim y1 As Double = 0
        Dim x2 As Double = 0 : Dim y2 As Double = 0

        oSel = oDoc.SelectSet

        ' Count above 2 means at least three selected items.
        If Not oSel.Count > 2 Then
            MessageBox.Show("Select at least 3 lines.", sTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End
        End If

        Dim hasOtherObjects As Boolean = False

        ' Every item is checked, so a single non-line rejects the whole selection.
        For Each oLine As Object In oSel
            If Not TypeOf oLine Is SolidEdgeFrameworkSupport.Line2d Then
                hasOtherObjects = True
            End If
        Next

        If hasOtherObjects Then
            MessageBox.Show("Selection contains object(s) other than lines.", sTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End
        End If

        Dim oL As SolidEdgeFrameworkSupport.Line2d

        ' SelectSet is indexed from 1. The curve starts at the start point of the first selected
        ' line and then passes through each line's end point in selection order.
        oL = oSel.Item(1)
        oL.GetStartPoint(x1, y1)

        cPoints.Add(x1)
        cPoints.Add(y1)

        ' The loop includes the first line, so its end point follows its start point. Three lines
        ' give 1 + 3 = 4 points, or 8 doubles.
        For Each oLine As SolidEdgeFrameworkSupport.Line2d In oSel
            oLine.GetEndPoint(x2, y2)

            cPoints.Add(x2)
            cPoints.Add(y2)
        Next

        ' Six doubles are three points; three selected lines always yield at least eight.
        If cPoints.Count >= 6 Then
            DrawSplineFromLines(cPoints)
        End If

        ' The lines are offered for deletion only when the curve was drawn.
        If Err.Number <> 0 Then
            MessageBox.Show("The spline could not be drawn.", sTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End
        End If

        If DialogResult.Yes = MessageBox.Show("Macro by: www.ZenriLio.example" & vbNewLine & vbNewLine & "Delete lines ?", sTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            oSel.Delete()
        End If

    End Sub


    Private Sub DrawSplineFromLines(ByVal CurvePoints As List(Of Double))

        Dim aCurvePoints() As Double

        Dim oProf As SolidEdgePart.Profile = Nothing
        Dim oSplines As SolidEdgeFrameworkSupport.BSplineCurves2d = Nothing

        ' Part
        If oApp.ActiveDocument.Type = SolidEdgeFramework.DocumentTypeConstants.igPartDocument Then
            ' The points are used as given, in the coordinates of the active sketch or sheet.
            oProf = oDocP.ActiveSketch
            oSplines = oProf.BSplineCurves2d
            oUoM = oDocP.UnitsOfMeasure
        End If

        ' Draft
        If oApp.ActiveDocument.Type = SolidEdgeFramework.DocumentTypeConstants.igDraftDocument Then
            oSheet = oDocD.ActiveSheet
            oSplines = oSheet.BsplineCurves2d
            oUoM = oDocD.UnitsOfMeasure
        End If

        ' The array keeps the interleaved order x1, y1, x2, y2 that AddByPoints reads pairwise.
        aCurvePoints = CurvePoints.ToArray

        ' The point count is half the number of doubles, for example 8 / 2 = 4, and 4 is passed as
        ' the curve order.
        oSplines.AddByPoints(4, CurvePoints.Count / 2, aCurvePoints)

    End Sub

    Private Function GetValueInDocumentUnits(ByVal Value As Double) As Double
        ' Reads oUoM, which is assigned only in DrawSplineFromLines, so that routine must run
        ' first.
        GetValueInDocumentUnits = oUoM.ParseUnit(1, Value.ToString())
    End Function

End Module
