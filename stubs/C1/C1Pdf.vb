' Stand-in for ComponentOne C1.C1Pdf: the suite holds C1PdfDocument only as designer fields and
' uses none of its members, so it is an empty component.
Namespace C1.C1Pdf

    Public Class C1PdfDocument
        Inherits System.ComponentModel.Component
    End Class

End Namespace
