''' <summary>
''' Turns the wbMain browser control into a rich-text editor and keeps a text box in step with what
''' the user types. Load makes the document editable, applies the default font and size, and hooks
''' document clicks. Each toolbar or menu handler reads the current selection into objSelection and,
''' if there is one, runs a single ExecCommand on it. A click makes the focused element the source
''' whose text goes to txtBox on every key release. The textbox property swaps which box receives
''' that text.
''' </summary>
Public Class CoreEditor
    ''' <summary>
    ''' Shared by every handler and overwritten on each use. It is typed as Object, so its members
    ''' are resolved only at run time.
    ''' </summary>
    Private objSelection As Object
    Private Doc As HtmlDocument
    ''' <summary>
    ''' Element whose KeyUp is currently hooked. It stays Nothing until the first click in the
    ''' document.
    ''' </summary>
    Private element As HtmlElement
    Private txtBox As New TextBox
    Private bEntry As Boolean = False
    ''' <summary>
    ''' Stays False until Load has finished, so setting SelectedIndex during Load does not reach the
    ''' font handler.
    ''' </summary>
    Private bStartFont As Boolean = False

#Region "Property"
    ''' <summary>
    ''' Replacing the box changes where element_keyUp writes, because that handler writes to txtBox.
    ''' </summary>
    Public Property textbox() As TextBox
        Get
            Return txtBox
        End Get
        Set(ByVal value As TextBox)
            txtBox = value
        End Set
    End Property
#End Region

#Region "Procedure"
    ''' <summary>
    ''' Clears the document body and the text box together, so the box does not keep text that the
    ''' document no longer has.
    ''' </summary>
    Public Sub clearwb()
        Me.wbMain.Document.Body.InnerHtml = String.Empty
        Me.textbox.Text = ""
    End Sub
#End Region

#Region "Event"

#Region "Form Event"

    Private Sub CoreEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Creates a blank document first, so the Document read on the next line is the new one.
        wbMain.DocumentText = String.Empty
        Doc = wbMain.Document
        wbMain.Document.Write(P_STYLE)
        wbMain.Document.ExecCommand("EditMode", False, wbMain)
        ' Runs while bStartFont is still False, so the change handler does nothing. The FontName
        ' command below sets the starting font.
        tbcmbFontName.SelectedIndex = 2
        wbMain.Document.ExecCommand("FontName", False, "宋体")
        wbMain.Document.ExecCommand("FontSize", False, "3")
        ' A click is what selects which element's key releases update the text box.
        AddHandler Doc.Click, AddressOf doc_clicked
        bStartFont = True
        wbMain.Document.Focus()
    End Sub

    'Event to record the html text changes (not allow multiple lines yet)
    Private Sub element_keyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.HtmlElementEventArgs)
        ' Any error while reading the element's text is ignored, and the box keeps its last value.
        Try
            ' The mirrored text is the element's text up to the first line break. For example,
            ' "apple" & vbCrLf & "fruit" gives "apple". With no break, or a break at position 0,
            ' the whole text is trimmed and used. An element with no text clears the box.
            If element.InnerText Is Nothing Then
                txtBox.Text = ""
            ElseIf element.InnerText.IndexOf(vbCrLf) > 0 Then
                txtBox.Text = element.InnerText.Substring(0, element.InnerText.IndexOf(vbCrLf))
            Else
                txtBox.Text = element.InnerText.Trim
            End If
        Catch
        Finally

        End Try
    End Sub
#End Region

#Region "Procedure"

    ''' <summary>
    ''' Inserts linktext at the current selection, selects just those characters, then wraps them in
    ''' a hyperlink to linkurl.
    ''' </summary>
    Friend Sub AddLink(ByVal linktext As String, ByVal linkurl As String)
        objSelection = Me.wbMain.Document.DomDocument.selection
        Dim range = objSelection.createRange()
        range.pasteHTML(linktext)
        ' The range is collapsed and its start moved back by the text's length, so it covers the
        ' pasted characters. For "home" the start moves back 4 characters.
        range.collapse(True)
        range.moveStart("character", -linktext.Length)
        range.select()

        Me.wbMain.Document.ExecCommand("CreateLink", False, linkurl)
        ' Clears the selection so the new link is not left highlighted.
        objSelection.empty()
    End Sub
#End Region

#Region "Control Event"
    Private Sub doc_clicked(sender As Object, e As HtmlElementEventArgs)
        ' The clicked element becomes the source for the text box mirror, in place of the last one.
        If element IsNot Nothing Then RemoveHandler element.KeyUp, AddressOf element_keyUp
        ' Takes the document's focused element, not the event's own target. Removing the old
        ' handler first keeps exactly one KeyUp hook.
        element = wbMain.Document.ActiveElement
        AddHandler element.KeyUp, AddressOf element_keyUp
    End Sub

    Private Sub tbbtnColor_Click(sender As Object, e As EventArgs) Handles ForeColorToolStripMenuItem.Click, tbbtnColor.Click
        objSelection = Me.wbMain.Document.DomDocument.selection
        If objSelection IsNot Nothing Then
            If crDlg.ShowDialog() <> DialogResult.Cancel Then
                ' Writes each channel as two uppercase hex digits. For example, R=255, G=128, B=0
                ' gives "#FF8000".
                Dim sHexRGB As String = String.Format("#{0:X2}{1:X2}{2:X2}", crDlg.Color.R, crDlg.Color.G, crDlg.Color.B)
                Me.wbMain.Document.ExecCommand("ForeColor", False, sHexRGB)
            End If
        End If
    End Sub

    Private Sub tbbtnBackcolor_Click(sender As Object, e As EventArgs) Handles tbbtnBackcolor.Click, BackColorToolStripMenuItem.Click
        objSelection = Me.wbMain.Document.DomDocument.selection
        If objSelection IsNot Nothing Then
            ' Cancelling the dialog leaves the highlight unchanged.
            If crDlg.ShowDialog() <> DialogResult.Cancel Then
                Dim sHexRGB As String = String.Format("#{0:X2}{1:X2}{2:X2}", crDlg.Color.R, crDlg.Color.G, crDlg.Color.B)
                Me.wbMain.Document.ExecCommand("BackColor", False, sHexRGB)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Bold, Underline and Italic commands each switch their style on or off for the selection.
    ''' </summary>
    Private Sub tbbtnBold_Click(sender As Object, e As EventArgs) Handles tbbtnBold.Click
        objSelection = Me.wbMain.Document.DomDocument.selection
        If objSelection IsNot Nothing Then
            Me.wbMain.Document.ExecCommand("Bold", False, Nothing)
        End If
    End Sub

    Private Sub tbbtnUnder_Click(sender As Object, e As EventArgs) Handles tbbtnUnder.Click
        objSelection = Me.wbMain.Document.DomDocument.selection
        If objSelection IsNot Nothing Then
            Me.wbMain.Document.ExecCommand("Underline", False, Nothing)
        End If
    End Sub

    Private Sub tbbtnItalic_Click(sender As Object, e As EventArgs) Handles tbbtnItalic.Click
        objSelection = Me.wbMain.Document.DomDocument.selection
        If objSelection IsNot Nothing Then
            Me.wbMain.Document.ExecCommand("Italic", False, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Copy and Paste go through the browser's own commands, so they use the system clipboard.
    ''' </summary>
    Private Sub tbbtnCopy_Click(sender As Object, e As EventArgs) Handles tbbtnCopy.Click, CopyToolStripMenuItem.Click
        objSelection = Me.wbMain.Document.DomDocument.selection
        If objSelection IsNot Nothing Then
            Me.wbMain.Document.ExecCommand("Copy", False, Nothing)
        End If
    End Sub

    Private Sub tbbtnPaste_Click(sender As Object, e As EventArgs) Handles tbbtnPaste.Click, PasteToolStripMenuItem.Click
        objSelection = Me.wbMain.Document.DomDocument.selection
        If objSelection IsNot Nothing Then
            Me.wbMain.Document.ExecCommand("Paste", False, Nothing)
        End If
    End Sub

    Private Sub tbbtnSize_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles tbbtnSize.DropDownItemClicked
        objSelection = Me.wbMain.Document.DomDocument.selection
        If objSelection IsNot Nothing Then
            ' Uses the HTML 1–7 size scale: small is 2, medium is 3 (the Load default) and large
            ' is 5. Any other item name does nothing.
            Select Case e.ClickedItem.Name
                Case "tbmnuSmall"
                    Me.wbMain.Document.ExecCommand("FontSize", False, "2")
                Case "tbmnuMedium"
                    Me.wbMain.Document.ExecCommand("FontSize", False, "3")
                Case "tbmnuLarge"
                    Me.wbMain.Document.ExecCommand("FontSize", False, "5")
            End Select
        End If
    End Sub

    Private Sub tbbtnImage_Click(sender As Object, e As EventArgs) Handles tbbtnImage.Click
        Dim imagepath As String = ""
        Dim savename As String = ""
        Dim fileDlg As New OpenFileDialog
        fileDlg.DefaultExt = "jpg"
        fileDlg.Filter = "Image files (*.jpg *.png *.gif)|*.jpg;*.jpeg;*.png;*.gif"
        Dim bDialogShow As DialogResult = fileDlg.ShowDialog
        If bDialogShow = DialogResult.OK Then
            fileDlg.Dispose()
            imagepath = fileDlg.FileName
            ' The saved name is built from the current time in the yyyyMMdd-hhmmssff pattern, plus
            ' the source file's extension, under gDataPath.
            savename = gDataPath + "\" + Format(Date.Now, "yyyyMMdd-hhmmssff") + IO.Path.GetExtension(imagepath)
            GetThumbnail(imagepath, savename, 320, 220)

            ' The image is inserted only if GetThumbnail left a file at savename. Otherwise an
            ' error message is shown.
            If FileIO.FileSystem.FileExists(savename) Then
                Me.wbMain.Document.ExecCommand("InsertImage", False, savename)
            Else
                MsgBox("Insert Image error!", , APP_NAME)
            End If
        End If
    End Sub

    Private Sub tbcmbFontName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tbcmbFontName.SelectedIndexChanged
        If bStartFont Then
            objSelection = Me.wbMain.Document.DomDocument.selection
            If objSelection IsNot Nothing Then
                ' Adds the fixed second font as a fallback, so a chosen "Arial" is sent as "Arial"
                ' followed by that font. Choosing the fallback font itself sends it alone, so it
                ' does not appear twice.
                If tbcmbFontName.Text <> "微软雅黑" Then
                    Me.wbMain.Document.ExecCommand("FontName", False, tbcmbFontName.Text + ",微软雅黑")
                Else
                    Me.wbMain.Document.ExecCommand("FontName", False, tbcmbFontName.Text)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Undo and Redo step through the browser document's own edit history.
    ''' </summary>
    Private Sub tbbtnUndo_Click(sender As Object, e As EventArgs) Handles tbbtnUndo.Click
        objSelection = Me.wbMain.Document.DomDocument.selection
        If objSelection IsNot Nothing Then
            Me.wbMain.Document.ExecCommand("Undo", False, Nothing)
        End If
    End Sub

    Private Sub tbbtnRedo_Click(sender As Object, e As EventArgs) Handles tbbtnRedo.Click
        objSelection = Me.wbMain.Document.DomDocument.selection
        If objSelection IsNot Nothing Then
            Me.wbMain.Document.ExecCommand("Redo", False, Nothing)
        End If
    End Sub
#End Region
#End Region
End Class
