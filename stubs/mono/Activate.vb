' Stand-in for one member of Mono's Windows Forms: the activation of a form inside another
' control, here the chord window (frmChord) in its panel of frmBase. Mono gives such a form a
' managed frame, which activates it on every left button press in any of its controls
' (WM_PARENTNOTIFY) by repainting the whole form and all its controls. The chord window draws a
' chord's tones on picChord straight to the screen (Note_Paint), and a click in its chord tree
' draws them, so that repaint wiped them at once. On Windows a click in a child window repaints
' nothing; here that notice goes straight to the default handling, as it does after the
' activation.
Partial Class frmChord
    Protected Overrides Sub WndProc(ByRef m As Message)
        If m.Msg = &H210 AndAlso (m.WParam.ToInt32() And &HFFFF) = &H201 Then
            DefWndProc(m)
        Else
            MyBase.WndProc(m)
        End If
    End Sub
End Class
