' A stand-in for COM's table of running objects, which Mono lacks: Module1 calls
' Runtime.InteropServices.Marshal.GetActiveObject, and Visual Basic finds this global namespace
' before the System import, so this is what answers it here. The running stand-in Solid Edge is
' described by the text file named in SOLIDEDGE_STANDIN (see README.md).

Namespace Runtime.InteropServices

    Public Module Marshal

        Public Function GetActiveObject(ByVal progID As String) As Object
            Dim sFile As String = Environment.GetEnvironmentVariable("SOLIDEDGE_STANDIN")
            If progID <> "SolidEdge.Application" OrElse String.IsNullOrEmpty(sFile) OrElse Not IO.File.Exists(sFile) Then
                Throw New Global.System.Runtime.InteropServices.COMException("Operation unavailable", &H800401E3)
            End If

            Dim oApp As New SolidEdgeFramework.Application
            Dim sLines() As String = IO.File.ReadAllLines(sFile)
            If sLines.Length = 0 Then Return oApp

            Dim sWords() As String = sLines(0).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim oDoc As SolidEdgeFramework.SolidEdgeDocument
            Select Case sWords(0)
                Case "Part" : oDoc = New SolidEdgePart.PartDocument
                Case "Draft" : oDoc = New SolidEdgeDraft.DraftDocument
                Case Else : oDoc = New SolidEdgeFramework.SolidEdgeDocument
            End Select
            oDoc.Type = [Enum].Parse(GetType(SolidEdgeFramework.DocumentTypeConstants), "ig" & sWords(0) & "Document")
            oApp.ActiveDocument = oDoc
            If sWords.Length > 1 Then oApp.ActiveEnvironment = sWords(1)

            For Each sItem As String In sLines.Skip(1)
                Dim v() As String = sItem.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                If v.Length = 0 Then Continue For
                If v(0) = "Line" Then
                    oDoc.SelectSet.Items.Add(New SolidEdgeFrameworkSupport.Line2d(Val(v(1)), Val(v(2)), Val(v(3)), Val(v(4))))
                Else
                    oDoc.SelectSet.Items.Add(v(0))
                End If
            Next
            Return oApp
        End Function

    End Module

End Namespace
