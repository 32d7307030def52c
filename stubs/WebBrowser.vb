Imports System.Text.RegularExpressions

' Stand-in for the browser's HTML editor off Windows, where no browser engine ships: the renderer
' is not rebuilt. The control is a plain multi-line text box that shows and edits the document's
' HTML source, and the editing commands wrap or insert HTML around the selected source text.
Namespace Global.System.Windows.Forms

    Friend Class WebBrowser : Inherits TextBox
        Private ReadOnly doc As HtmlDocument

        Public Sub New()
            Multiline = True
            ScrollBars = ScrollBars.Vertical
            doc = New HtmlDocument(Me)
        End Sub

        Public Property IsWebBrowserContextMenuEnabled As Boolean
        Public Property WebBrowserShortcutsEnabled As Boolean

        Public ReadOnly Property Document As HtmlDocument
            Get
                Return doc
            End Get
        End Property

        ''' <summary>
        ''' A browser loads a new document later, so what a page wrote before the control loaded
        ''' stays; setting it empty therefore keeps the text written so far.
        ''' </summary>
        Public Property DocumentText As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                If value <> "" Then Text = value
            End Set
        End Property

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            doc.RaiseClick()
        End Sub

        Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
            MyBase.OnKeyUp(e)
            doc.Body.RaiseKeyUp()
        End Sub
    End Class

    Friend Class HtmlDocument
        Private ReadOnly box As WebBrowser
        Private ReadOnly bodyElement As HtmlElement
        Public Event Click As HtmlElementEventHandler

        Public Sub New(ByVal box As WebBrowser)
            Me.box = box
            bodyElement = New HtmlElement(box)
        End Sub

        Public ReadOnly Property Body As HtmlElement
            Get
                Return bodyElement
            End Get
        End Property

        Public ReadOnly Property ActiveElement As HtmlElement
            Get
                Return bodyElement
            End Get
        End Property

        ''' <summary>The object behind the document: its selection, for late-bound callers.</summary>
        Public ReadOnly Property DomDocument As Object
            Get
                Return New DomSelection(box)
            End Get
        End Property

        Public Sub Write(ByVal text As String)
            box.AppendText(text)
        End Sub

        Public Sub Focus()
            box.Focus()
        End Sub

        Friend Sub RaiseClick()
            RaiseEvent Click(Me, Nothing)
        End Sub

        Public Function ExecCommand(ByVal command As String, ByVal showUI As Boolean, ByVal value As Object) As Boolean
            Select Case command
                Case "Bold" : Wrap("<b>", "</b>")
                Case "Italic" : Wrap("<i>", "</i>")
                Case "Underline" : Wrap("<u>", "</u>")
                Case "ForeColor" : Wrap("<font color=" & value & ">", "</font>")
                Case "BackColor" : Wrap("<span style=""background-color:" & value & """>", "</span>")
                Case "FontName" : Wrap("<font face=""" & value & """>", "</font>")
                Case "FontSize" : Wrap("<font size=" & value & ">", "</font>")
                Case "CreateLink" : Wrap("<a href=""" & value & """>", "</a>")
                Case "InsertImage" : box.SelectedText = "<img src=""" & value & """>"
                Case "Copy" : box.Copy()
                Case "Paste" : box.Paste()
                ' An edit box's undo undoes its own last undo, which is a redo.
                Case "Undo", "Redo" : box.Undo()
            End Select
            Return True
        End Function

        ''' <summary>Wraps the selected source text and keeps it selected; no selection, no change.</summary>
        Private Sub Wrap(ByVal open As String, ByVal close As String)
            If box.SelectionLength = 0 Then Return
            Dim start As Integer = box.SelectionStart
            Dim html As String = open & box.SelectedText & close
            box.SelectedText = html
            box.Select(start, html.Length)
        End Sub
    End Class

    Friend Class HtmlElement
        Private ReadOnly box As WebBrowser
        Private Shared ReadOnly StyleBlock As New Regex("<style>.*?</style>", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
        Public Event KeyUp As HtmlElementEventHandler

        Public Sub New(ByVal box As WebBrowser)
            Me.box = box
        End Sub

        ''' <summary>
        ''' The document without its style blocks, which a browser keeps in the head. Setting it
        ''' replaces the whole text, as clearing a browser's body does before a page writes anew.
        ''' </summary>
        Public Property InnerHtml As String
            Get
                Return StyleBlock.Replace(box.Text, "").Trim
            End Get
            Set(ByVal value As String)
                box.Text = value
            End Set
        End Property

        ''' <summary>The text without tags, a line a paragraph or break.</summary>
        Public ReadOnly Property InnerText As String
            Get
                Dim html As String = Regex.Replace(InnerHtml, "[\r\n]", "")
                html = Regex.Replace(html, "</p>|<br\s*/?>", vbCrLf, RegexOptions.IgnoreCase)
                Return Net.WebUtility.HtmlDecode(Regex.Replace(html, "<[^>]*>", "")).Trim
            End Get
        End Property

        Friend Sub RaiseKeyUp()
            RaiseEvent KeyUp(Me, Nothing)
        End Sub
    End Class

    ''' <summary>The document's selection, as late-bound callers use it.</summary>
    Friend Class DomSelection
        Private ReadOnly box As WebBrowser

        Public Sub New(ByVal box As WebBrowser)
            Me.box = box
        End Sub

        Public ReadOnly Property selection As DomSelection
            Get
                Return Me
            End Get
        End Property

        Public Function createRange() As DomRange
            Return New DomRange(box, box.SelectionStart, box.SelectionStart + box.SelectionLength)
        End Function

        Public Sub [empty]()
            box.Select(box.SelectionStart + box.SelectionLength, 0)
        End Sub
    End Class

    ''' <summary>A range of the source text, from rangeStart to rangeEnd.</summary>
    Friend Class DomRange
        Private ReadOnly box As WebBrowser
        Private rangeStart, rangeEnd As Integer

        Public Sub New(ByVal box As WebBrowser, ByVal rangeStart As Integer, ByVal rangeEnd As Integer)
            Me.box = box
            Me.rangeStart = rangeStart
            Me.rangeEnd = rangeEnd
        End Sub

        ''' <summary>Replaces the range, which then collapses behind what was pasted.</summary>
        Public Sub pasteHTML(ByVal html As String)
            box.Text = box.Text.Remove(rangeStart, rangeEnd - rangeStart).Insert(rangeStart, html)
            rangeStart += html.Length
            rangeEnd = rangeStart
        End Sub

        Public Sub collapse(ByVal toStart As Boolean)
            If toStart Then rangeEnd = rangeStart Else rangeStart = rangeEnd
        End Sub

        Public Sub moveStart(ByVal unit As String, ByVal count As Integer)
            rangeStart += count
        End Sub

        Public Sub [select]()
            box.Select(rangeStart, rangeEnd - rangeStart)
        End Sub
    End Class
End Namespace
