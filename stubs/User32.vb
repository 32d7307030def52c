''' <summary>
''' Stand-in for the one user32 call the program makes, SendMessage, off Windows where user32 cannot
''' be had. It answers the two edit control messages the code sends, for the RichTextBox behind
''' the handle, counting lines as the box itself does.
''' </summary>
Module User32
    Private Const EM_GETLINECOUNT As Integer = &HBA
    Private Const EM_LINELENGTH As Integer = &HC1

    Public Function SendMessage(ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Object) As Integer
        Dim rtf As RichTextBox = CType(Control.FromHandle(New IntPtr(hwnd)), RichTextBox)
        Select Case wMsg
            Case EM_GETLINECOUNT
                Return rtf.GetLineFromCharIndex(rtf.TextLength) + 1
            Case EM_LINELENGTH
                ' The length of the line holding character wParam, without its line break.
                Dim line As Integer = rtf.GetLineFromCharIndex(wParam)
                Dim start As Integer = rtf.GetFirstCharIndexFromLine(line)
                Dim finish As Integer = rtf.GetFirstCharIndexFromLine(line + 1)
                If finish < 0 Then finish = rtf.TextLength
                If finish > start AndAlso rtf.Text(finish - 1) = vbLf Then finish -= 1
                Return finish - start
        End Select
        Return 0
    End Function
End Module
