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

' Stand-in for one member of Mono's System.Drawing: the finalizer of the preview's page Graphics.
' The preview draws each page through a Graphics of the page's bitmap and leaves both to the
' garbage collector, as Windows allows. Mono builds the pages anew at every opening (its modal
' form loads again), and when the collector finalizes a bitmap before its Graphics, disposing
' that Graphics crashes the program (SIGSEGV in libgdiplus's GdipDeleteGraphics).
' Here the page Graphics are disposed when the preview closes; the pages stay for printing.
Partial Class frmPrintPreview
    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        For Each G As Graphics In PrintGrafic
            If G IsNot Nothing Then G.Dispose()
        Next
        MyBase.OnFormClosed(e)
    End Sub
End Class
