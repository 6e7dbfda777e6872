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

' Stand-in for one member of Mono's Windows Forms: the OK of the Page Setup dialog. On Windows
' the dialog writes the chosen page setup into its document's page settings and into its printer
' settings alike, so PrinterSettings.DefaultPageSettings.Landscape, which the preview's layout
' asks, follows the choice. Mono's dialog changes only the document's DefaultPageSettings, and
' the printer settings stayed portrait: a landscape choice was laid out on a portrait page.
' Here, when the dialog closes with OK, its orientation is carried to the printer settings too.
Partial Class frmPrintPreview
    Public Sub New()
        InitializeComponent()
        Dim Dialog As Form = CType(GetType(CommonDialog).GetField("form", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(PageSetupDialog1), Form)
        AddHandler Dialog.FormClosed, Sub()
                                          If Dialog.DialogResult = DialogResult.OK Then PageSetupDialog1.PrinterSettings.DefaultPageSettings.Landscape = PageSetupDialog1.PageSettings.Landscape
                                      End Sub
    End Sub
End Class
