' Shared helpers for an editor that turns rich-text entries into HTML and stores them through
' SQLite. The RichTextBox routines use edit-control messages to walk wrapped display lines. A line
' counts as a paragraph's end when the RTF of the character after it ends in "par}", so color,
' size and HTML conversion all act per paragraph. gTemplate holds default formatting and is filled
' lazily by InitRtf. MakeAboutHtml expects the "<font" start and "</>" end that Rtf2Html produces.
Imports System.Data.SQLite
Imports System.IO

Module ModGlobal
#If WINDOWS Then
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Object) As Integer
#End If
    Private Const EM_LINEFROMCHAR As Integer = &HC9
    Private Const EM_LINEINDEX As Integer = &HBB
    ''' <summary>
    ''' EM_LINELENGTH returns the length of the line holding a character index, without its break;
    ''' EM_GETLINECOUNT counts displayed lines, so wrapped text counts once per visual line.
    ''' </summary>
    Private Const EM_LINELENGTH As Integer = &HC1
    Private Const EM_GETLINECOUNT As Integer = &HBA
    Private Const EM_FMTLINES As Integer = &HC8
    Private Const EM_GETLINE As Integer = &HC4

    ''' <summary>
    ''' Declared without a type, these globals are Object; InitRtf styles a fresh editor from the
    ''' first entry in gTemplate.
    ''' </summary>
    Public giLineNo = 0
    Public gTemplate = New ArrayList
    Public gCurline = 0

    Friend Const APP_NAME As String = "Mdx Source File Maker"
    Friend Const APP_VERSION As String = "V0.4"
    Friend Const P_STYLE As String = "<style><!-- p {margin:3pt 0pt 0pt 0pt; line-height:120%} --></style>"
    Friend Const T_DEFAULT As String = "<p><font color=red size=5>Entry</font></p>" + "<p><font color=blue size=3>[]</font></p>" + "<p><font color=black size=3>Explanation</font></p>" + "<p><font color=#804040 size=3>Usage</font></p>" + "<p><font color=green size=3>Usage Example</font></p>"
    ''' <summary>
    ''' Evaluated once when the module initializes, so the data folder is fixed to the assembly's
    ''' directory plus "\data".
    ''' </summary>
    Public gDataPath As String = GetAppPath() + "\data"

    Friend curoutlookBar As New OutlookBar
    Friend CurEntry As String = ""


    ''' <summary>
    ''' Only the form named frmMain is changed; with caption "abc" the title becomes "Mdx Source
    ''' File Maker  V0.4 - abc", with two spaces before the version.
    ''' </summary>
    Friend Sub SetAppCaption(ByVal frm As Form, ByVal caption As String)
        If frm.Name = "frmMain" Then
            frm.Text = APP_NAME + Space(2) + APP_VERSION + " - " + caption
        End If
    End Sub

    Friend Function GetAppPath() As String
        ' CodeBase is a file URI, so GetDirectoryName leaves a scheme prefix that the non-WinCE
        ' branch strips; on WinCE the result is returned as it comes.
        Dim curpath As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.GetName.CodeBase)

        If Not Environment.OSVersion.Platform.ToString = "WinCE" Then
            ' "file:\C:\x" on Windows, "file:/tmp/x" under Mono.
            curpath = curpath.Substring(If(Path.DirectorySeparatorChar = "/"c, 5, 6))
        End If
        Return curpath
    End Function

    ''' <summary>
    ''' Appends three entries (red, blue, black, all size 12) to gTemplate; their order matters
    ''' because InitRtf reads item 0.
    ''' </summary>
    Friend Sub InitTemplate(ByVal template As ArrayList)
        Dim tp As New template
        tp.lineno = 0
        tp.fontname = "微软雅黑"
        tp.fontsize = 12
        tp.colorname = "Red"
        gTemplate.add(tp)

        tp = New template
        tp.lineno = 1
        tp.fontname = "微软雅黑"
        tp.fontsize = 12
        tp.colorname = "Blue"
        gTemplate.add(tp)

        tp = New template
        tp.lineno = 1
        tp.fontname = "微软雅黑"
        tp.fontsize = 12
        tp.colorname = "Black"
        gTemplate.add(tp)
    End Sub

    ''' <summary>
    ''' Fills gTemplate on first use, then applies the first template's font and color to the
    ''' current selection, so text typed at the caret takes that style.
    ''' </summary>
    Friend Sub InitRtf(ByVal rtf As RichTextBox)
        If gTemplate.count = 0 Then
            InitTemplate(gTemplate)
        End If
        Dim tp As template = gTemplate.item(0)
        rtf.SelectionFont = New Font(tp.fontname, tp.fontsize)
        rtf.SelectionColor = Color.FromName(tp.colorname)
    End Sub

    Public Function String2Blob(ByVal str As String) As SQLiteParameter
        Dim p As New SQLiteParameter("@str")
        p.DbType = System.Data.DbType.String
        p.Value = str
        Return p
    End Function

    Public Function Html2Blob(ByVal str As String) As SQLiteParameter
        Dim p As New SQLiteParameter("@html")
        p.DbType = System.Data.DbType.String
        p.Value = str
        Return p
    End Function

    ''' <summary>
    ''' Decodes with StreamReader's default encoding, UTF-8 unless a byte order mark says otherwise;
    ''' a null array throws on blob.Length.
    ''' </summary>
    Public Function Blob2String(ByVal blob As Byte()) As String
        Dim ms As New MemoryStream
        ms.Write(blob, 0, blob.Length)
        ms.Flush()
        ms.Position = 0
        Dim sr As New StreamReader(ms)
        Dim str As String = sr.ReadToEnd
        ms.Close()
        sr.Close()
        Return str
    End Function

    Friend Function HtmlEncode(ByVal s As String) As String
        Dim html = ""
        ' Ampersands go first so entities added by later steps are not encoded again.
        html = Replace(s, "&", "&amp;")
        html = Replace(html, Chr(34), "&quot;")
        html = Replace(html, "'", "&#39;")
        html = Replace(html, "<", "&lt;")
        html = Replace(html, ">", "&gt;")
        html = Replace(html, " ", "&nbsp;")
        html = Replace(html, "  ", "&nbsp;&nbsp;")
        html = Replace(html, vbTab, "&nbsp;&nbsp;")
        ' CRLF is converted before lone CR and LF so one Windows line break yields a single <br/>,
        ' not two.
        html = Replace(html, vbCrLf, "<br/>")
        html = Replace(html, vbCr, "<br/>")
        html = Replace(html, vbLf, "<br/>")
        Return html
    End Function

    ''' <summary>
    ''' Values are point sizes; Rtf2Html maps 18, 12 and 9 to HTML font sizes 5, 3 and 2.
    ''' </summary>
    Enum FontSize
        small = 9
        medium = 12
        large = 18
    End Enum

    Friend Function SetFullLineColor(ByVal rtf As RichTextBox, ByVal curline As Integer, ByVal selectcolor As Color) As Boolean
        Dim tx As String
        Dim i As Integer
        Dim length As Integer
        Dim index As Integer
        Dim lc As Integer
        lc = SendMessage(rtf.Handle, EM_GETLINECOUNT, 0, 0)

        For i = curline - 1 To 0 Step -1
            index = rtf.GetFirstCharIndexFromLine(i)
            length = SendMessage(rtf.Handle, EM_LINELENGTH, index, 0)
            rtf.Select(index + length, 1)
            tx = rtf.SelectedRtf
            tx = Replace(tx, Environment.NewLine, "")
            ' The character just past the line's visible text ends its RTF in "par}" only when it
            ' is a paragraph break, so this line ends the previous paragraph and the upward walk
            ' stops. Stripping the platform's line breaks first keeps RTF line wrapping from hiding that
            ' suffix.
            If tx.Substring(tx.Length - 4, 4) = "par}" Then
                Exit For
            End If
            rtf.Select(index, length)
            rtf.SelectionColor = selectcolor
        Next

        For i = curline To lc - 1
            index = rtf.GetFirstCharIndexFromLine(i)
            length = SendMessage(rtf.Handle, EM_LINELENGTH, index, 0)
            rtf.Select(index + length, 1)
            tx = rtf.SelectedRtf
            tx = Replace(tx, Environment.NewLine, "")
            rtf.Select(index, length)
            rtf.SelectionColor = selectcolor
            If tx.Substring(tx.Length - 4, 4) = "par}" Then
                Exit For
            End If

        Next

    End Function

    ''' <summary>
    ''' Same paragraph walk as SetFullLineColor, but sets a point size; an unrecognized selectsize
    ''' falls back to 12.
    ''' </summary>
    Friend Function SetFullLineFontSize(ByVal rtf As RichTextBox, ByVal curline As Integer, ByVal selectsize As FontSize) As Boolean
        Dim tx As String
        Dim i As Integer
        Dim length As Integer
        Dim index As Integer
        Dim lc As Integer
        Dim size As Integer = FontSize.medium
        Select Case selectsize
            Case FontSize.large
                size = FontSize.large
            Case FontSize.medium
                size = FontSize.medium
            Case FontSize.small
                size = FontSize.small
        End Select


        lc = SendMessage(rtf.Handle, EM_GETLINECOUNT, 0, 0)

        For i = curline - 1 To 0 Step -1
            index = rtf.GetFirstCharIndexFromLine(i)
            ' GetFirstCharIndexFromLine returns -1 for a line past the end, so such lines are
            ' skipped.
            If index > -1 Then
                length = SendMessage(rtf.Handle, EM_LINELENGTH, index, 0)
                rtf.Select(index + length, 1)
                tx = rtf.SelectedRtf
                tx = Replace(tx, Environment.NewLine, "")
                If tx.Substring(tx.Length - 4, 4) = "par}" Then
                    Exit For
                End If
                rtf.Select(index, length)
                ' SelectionFont is Nothing when the selection mixes fonts; the line then gets
                ' Tahoma, otherwise its own font name is kept at the new size.
                If rtf.SelectionFont Is Nothing Then
                    rtf.SelectionFont = New Font("Tahoma", size)
                Else
                    rtf.SelectionFont = New Font(rtf.SelectionFont.Name, size)
                End If
            End If
        Next

        For i = curline To lc - 1
            index = rtf.GetFirstCharIndexFromLine(i)
            If index > -1 Then
                length = SendMessage(rtf.Handle, EM_LINELENGTH, index, 0)
                rtf.Select(index + length, 1)
                tx = rtf.SelectedRtf
                tx = Replace(tx, Environment.NewLine, "")
                rtf.Select(index, length)
                If rtf.SelectionFont Is Nothing Then
                    rtf.SelectionFont = New Font("Tahoma", size)
                Else
                    rtf.SelectionFont = New Font(rtf.SelectionFont.Name, size)
                End If
                If tx.Substring(tx.Length - 4, 4) = "par}" Then Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Builds HTML one paragraph at a time: the outer loop skips display lines already consumed
    ''' (jLine &lt; line), and the inner loop appends wrapped lines to selTxt until one ends in
    ''' "par}". Each paragraph adds a font tag with %SIZE% and %TEXT% placeholders to h. Earlier
    ''' placeholders are already filled, so the Replace calls touch only the newest.
    ''' </summary>
    Friend Function Rtf2Html(ByVal rtf As RichTextBox) As String
        Dim r As String = ""
        Dim h As String = ""
        Dim selTxt As String = ""
        Dim rtfstr As String
        Dim tstr As String
        Dim brushOn As Object = True
        Dim classstr As String = " size=3 "
        Dim jLine As Integer
        Dim line As Integer
        Dim length As Integer
        Dim index As Integer
        Dim lc As Integer

        lc = SendMessage(rtf.Handle, EM_GETLINECOUNT, 0, 0)

        For jLine = 0 To lc - 1
            If jLine >= line Then
                index = rtf.GetFirstCharIndexFromLine(jLine)
                length = SendMessage(rtf.Handle, EM_LINELENGTH, index, 0)
                rtf.Select(index, length)
                h += "<font face=""微软雅黑,Arial,宋体"" %SIZE% color=""" + rtf.SelectionColor.Name + """>%TEXT%</font>"
                brushOn = True
                selTxt = ""
                Do While brushOn And (line < lc)
                    index = rtf.GetFirstCharIndexFromLine(line)
                    length = SendMessage(rtf.Handle, EM_LINELENGTH, index, 0)
                    rtf.Select(index, 0)
                    If Not rtf.SelectionFont Is Nothing Then
                        ' Size is sampled at the start of each display line, so the paragraph's
                        ' last line decides classstr. Sizes outside the enum keep the previous
                        ' value, which starts at size=3. No font gives no size attribute.
                        Select Case rtf.SelectionFont.Size
                            Case FontSize.large
                                classstr = " size=5 "
                            Case FontSize.medium
                                classstr = " size=3 "
                            Case FontSize.small
                                classstr = " size=2 "
                        End Select
                    Else
                        classstr = " "
                    End If
                    rtf.Select(index + length, 1)
                    rtfstr = rtf.SelectedRtf
                    rtfstr = Replace(rtfstr, Environment.NewLine, "")
                    rtf.Select(index, length)
                    selTxt += rtf.SelectedText
                    ' While the first paragraph is read, r keeps its trimmed text, which becomes
                    ' the plain first line of the result.
                    If (jLine = 0) Then r = Trim(selTxt)
                    If rtfstr.Substring(rtfstr.Length - 4, 4) = "par}" Then
                        line = line + 1
                        brushOn = False
                        Exit Do
                    End If

                    line = line + 1
                Loop

                selTxt = HtmlEncode(selTxt)
                tstr = Replace(h, "%SIZE%", classstr)
                tstr = Replace(tstr, "%TEXT%", selTxt) + "<br>" + Chr(13) & Chr(10)
                h = tstr
            End If
        Next
        ' Output is the first paragraph as plain text, a line break, the per-paragraph HTML, then
        ' the "</>" marker that MakeAboutHtml looks for.
        h = r + Chr(13) & Chr(10) + h + "</>" + Chr(13) & Chr(10)
        Return h
    End Function
    ''' <summary>
    ''' Keeps Rtf2Html output from the first "&lt;font" up to "&lt;/&gt;", dropping the character
    ''' just before the marker. It centers this in a paragraph and adds size=5 to the first font tag
    ''' only. Input lacking either marker makes Substring throw.
    ''' </summary>
    Friend Function MakeAboutHtml(ByVal htmlstr As String) As String
        Dim tmpstr As String = htmlstr.Substring(htmlstr.IndexOf("<font"))
        tmpstr = "<p align=center>" + tmpstr.Substring(0, tmpstr.IndexOf("</>") - 1) + "</p>"
        tmpstr = Replace(tmpstr, "<font ", "<font size=5 ", , 1)
        Return tmpstr
    End Function

    ''' <summary>
    ''' Accepts "#RRGGBB" hex or a decimal integer with red in the low byte. "#FF8000" gives
    ''' (255,128,0), "255" gives pure red and "16711680" gives pure blue.
    ''' </summary>
    Friend Function ConvertToColor(ByVal clrs As String) As Color
        Dim r, g, b As Integer
        Dim cval As Integer
        If clrs.StartsWith("#") Then
            r = Short.Parse(clrs.Substring(1, 2), Globalization.NumberStyles.AllowHexSpecifier)
            g = Short.Parse(clrs.Substring(3, 2), Globalization.NumberStyles.AllowHexSpecifier)
            b = Short.Parse(clrs.Substring(5, 2), Globalization.NumberStyles.AllowHexSpecifier)
        Else
            cval = Convert.ToInt32(clrs)
            r = cval And &HFF
            g = (cval >> 8) And &HFF
            b = (cval >> 16) And &HFF
        End If
        Return Color.FromArgb(r, g, b)
    End Function

    Public Declare Function GetClientRect Lib "user32" (ByVal hwnd As IntPtr, ByRef rc As RECT) As Integer
    Public Declare Function GetDC Lib "user32" (ByVal hwnd As IntPtr) As IntPtr
    Public Declare Function ReleaseDC Lib "user32" (ByVal hwnd As IntPtr, ByVal hdc As IntPtr) As Integer
    Public Declare Function SetTextColor Lib "gdi32" (ByVal hDC As Integer, ByVal crColor As Integer) As Integer
    Public Declare Function TextOut Lib "gdi32" Alias "TextOutA" (ByVal hDC As Integer, ByVal x As Integer, ByVal y As Integer, ByVal lpString As String, ByVal nCount As Integer) As Integer
    ''' <summary>
    ''' Field order left, top, right, bottom matches the Win32 RECT that GetClientRect fills by
    ''' reference.
    ''' </summary>
    Friend Structure RECT
        Dim left As Integer
        Dim top As Integer
        Dim right As Integer
        Dim bottom As Integer
    End Structure

    ''' <summary>
    ''' One formatting preset; InitRtf resolves colorname with Color.FromName.
    ''' </summary>
    Public Class template
        Public lineno As Integer
        Public fontname As String
        Public fontsize As Integer
        Public colorname As String
    End Class

    ''' <summary>
    ''' Writes a thumbnail to destFile in the source's own format and returns whether the save
    ''' succeeded; exceptions from loading the source are not caught.
    ''' </summary>
    Friend Function GetThumbnail(ByVal sourceFile As String, ByVal destFile As String, ByVal destHeight As Integer, ByVal destWidth As Integer) As Boolean
        '打开原图片
        Dim sourceImage As Image = Image.FromFile(sourceFile)
        Dim imageFormat As System.Drawing.Imaging.ImageFormat = sourceImage.RawFormat
        Dim ow, oh As Integer
        '缩略图的宽、高
        Dim tocw, toch As Integer
        tocw = 0
        toch = 0
        ow = sourceImage.Width
        oh = sourceImage.Height

        ' Shrinks to fit inside destWidth by destHeight while keeping the aspect ratio. For
        ' example, 800x600 into 200x200 gives 200x150. Smaller images keep their size.
        If (oh > destHeight) OrElse (ow > destWidth) Then
            ' Cross-multiplying compares aspect ratios without dividing: when the source is
            ' relatively wider than the box, width is the limit.
            If ow * destHeight > oh * destWidth Then
                tocw = destWidth
                toch = (destWidth * oh) / ow
            Else
                toch = destHeight
                ' "/" yields a Double, so assigning to an Integer rounds: 100x300 into 50x50 gives
                ' 17x50, from 16.67.
                tocw = (ow * destHeight) / oh
            End If
        Else
            tocw = ow
            toch = oh
        End If
        '新建一个bmp图片
        Dim destImage As New System.Drawing.Bitmap(tocw, toch)
        '新建一个画板
        Dim g As Graphics = Graphics.FromImage(destImage)
        '清白画布
        g.Clear(Color.WhiteSmoke)
        '设置画布质量
        g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        '在新画面中重画正在缩小的底片内容以实行缩小
        g.DrawImage(sourceImage, New Rectangle(0, 0, tocw, toch), 0, 0, sourceImage.Width, sourceImage.Height, GraphicsUnit.Pixel)
        '销毁画板
        g.Dispose()

        Try
            '以原图格式保存缩略图
            destImage.Save(destFile.Replace("\"c, Path.DirectorySeparatorChar), imageFormat)
            Return True
        Catch ex As Exception
            Return False
        Finally
            ' Both images are disposed whether or not the save succeeded, which releases the lock
            ' Image.FromFile keeps on the source file.
            sourceImage.Dispose()
            destImage.Dispose()
        End Try
    End Function
End Module
