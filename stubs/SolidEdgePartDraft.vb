' A stand-in for Solid Edge's Part and Draft API (Solid Edge is a CAD system and is not rebuilt here):
' only the types and members that LinesToSpline uses.

Namespace SolidEdgePart

    Public Class PartDocument
        Inherits SolidEdgeFramework.SolidEdgeDocument
        Public Property ActiveSketch As New Profile
    End Class

    Public Class Profile
        Public Property BSplineCurves2d As New SolidEdgeFrameworkSupport.BSplineCurves2d
    End Class

End Namespace

Namespace SolidEdgeDraft

    Public Class DraftDocument
        Inherits SolidEdgeFramework.SolidEdgeDocument
        Public Property ActiveSheet As New Sheet
    End Class

    Public Class Sheet
        Public Property BsplineCurves2d As New SolidEdgeFrameworkSupport.BSplineCurves2d
    End Class

End Namespace
