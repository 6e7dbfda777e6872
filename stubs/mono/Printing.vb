' Stand-in for one member of Mono's System.Drawing: PaperSize.Kind of the default paper. Mono
' gives the Kind (A4, B5...) only to the first page settings it builds in a process; every later
' one reports Custom, so the print preview, which lays out its pages by Kind, refused every
' paper (message 322). Here the default paper's Kind is taken from its name again before the
' preview's Load lays out the pages.
Partial Class frmPrintPreview
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        With PrintDocument1.DefaultPageSettings.PaperSize
            If .Kind = Printing.PaperKind.Custom AndAlso [Enum].IsDefined(GetType(Printing.PaperKind), .PaperName) Then
                .RawKind = CInt([Enum].Parse(GetType(Printing.PaperKind), .PaperName))
            End If
        End With
        MyBase.OnLoad(e)
    End Sub
End Class
