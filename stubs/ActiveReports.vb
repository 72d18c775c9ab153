' Stand-in for the report engine (DataDynamics.ActiveReports). The engine is a renderer, so this is
' a plain stand-in: it loads a layout of its own plain XML format from an embedded resource, runs
' the report's events, lays the result out on pages and keeps each page as placed texts and as
' text lines. The viewer draws the pages; "printing" writes the text to standard output (the
' printer is a device) and the PDF export writes the text to the chosen file.
'
' Layout format (the .rpx files):
'   <Report PaperWidth="11.69" PaperHeight="8.27" Margin="0.35">      inches; A4 landscape
'     <Section Name="PageHeader|Detail|PageFooter" Height="...">
'       <Label|TextBox|Line Name="" Left="" Top="" Width="" Text="" DataField="" Visible=""
'                           Alignment="Left|Right|Center" FontSize="" />
'   DataField names a field of Fields, or "=PageNumber" / "=PageCount" (a TextBox whose
'   SummaryRunning is All counts the pages up to its own, over the whole report).
Imports System.IO
Imports System.Xml
Imports ARDoc = DataDynamics.ActiveReports.Document

Namespace DataDynamics.ActiveReports

    Public Enum SummaryRunning
        None
        Group
        All
    End Enum

    Public MustInherit Class ARControl
        Public Name As String = ""
        Public DataField As String = ""
        Public Text As String = ""
        Public Visible As Boolean = True
        Public Left As Single
        Public Top As Single
        Public Width As Single
        Public Alignment As String = "Left"
        Public FontSize As Single = 8
    End Class

    Public Class Label
        Inherits ARControl
    End Class

    Public Class TextBox
        Inherits ARControl
        Public SummaryRunning As SummaryRunning
    End Class

    Public Class Line
        Inherits ARControl
    End Class

    Public Class Section
        Public Event Format(ByVal sender As Object, ByVal e As EventArgs)
        Public Name As String = ""
        Public Height As Single
        Public Controls As New List(Of ARControl)
        Public BackColor As Color = Color.White
        Friend mlstBookmarks As New List(Of String)

        ''' <summary>
        ''' Adds an entry for the section being formatted; a backslash separates the levels.
        ''' </summary>
        Public Sub AddBookmark(ByVal strText As String)
            mlstBookmarks.Add(strText)
        End Sub

        Friend Sub subFormat()
            RaiseEvent Format(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class PageHeader
        Inherits Section
    End Class

    Public Class Detail
        Inherits Section
    End Class

    Public Class PageFooter
        Inherits Section
    End Class

    Public Class Field
        Public Name As String = ""
        Public Value As Object
    End Class

    Public Class FieldCollection
        Inherits System.Collections.ObjectModel.KeyedCollection(Of String, Field)
        Protected Overrides Function GetKeyForItem(ByVal item As Field) As String
            Return item.Name
        End Function
        Public Overloads Sub Add(ByVal strName As String)
            Add(New Field With {.Name = strName})
        End Sub
    End Class

    Public Class ActiveReport
        Public Class FetchEventArgs
            Inherits EventArgs
            Public EOF As Boolean = True
        End Class

        Public Event DataInitialize(ByVal sender As Object, ByVal e As EventArgs)
        Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

        Public Fields As New FieldCollection
        Public Sections As New System.Collections.Generic.Dictionary(Of String, Section)
        Public Document As New ARDoc.Document

        Private msngPaperWidth As Single = 11.69F
        Private msngPaperHeight As Single = 8.27F
        Private msngMargin As Single = 0.35F

        Protected Sub LoadLayout(ByVal typ As Type, ByVal strResource As String)
            Dim xml As New XmlDocument
            Using st As Stream = typ.Assembly.GetManifestResourceStream(strResource)
                If st Is Nothing Then Throw New FileNotFoundException("report layout not found: " & strResource)
                xml.Load(st)
            End Using
            Dim nodRoot As XmlElement = xml.DocumentElement
            msngPaperWidth = fncAttr(nodRoot, "PaperWidth", msngPaperWidth)
            msngPaperHeight = fncAttr(nodRoot, "PaperHeight", msngPaperHeight)
            msngMargin = fncAttr(nodRoot, "Margin", msngMargin)
            For Each nodSec As XmlElement In nodRoot.SelectNodes("Section")
                Dim sec As Section
                Select Case nodSec.GetAttribute("Name")
                    Case "PageHeader" : sec = New PageHeader
                    Case "Detail" : sec = New Detail
                    Case "PageFooter" : sec = New PageFooter
                    Case Else : sec = New Section
                End Select
                sec.Name = nodSec.GetAttribute("Name")
                sec.Height = fncAttr(nodSec, "Height", 0)
                For Each nodCtl As XmlElement In nodSec.ChildNodes.OfType(Of XmlElement)()
                    Dim ctl As ARControl
                    Select Case nodCtl.Name
                        Case "Label" : ctl = New Label
                        Case "TextBox" : ctl = New TextBox
                        Case "Line" : ctl = New Line
                        Case Else : Throw New InvalidDataException("unknown control " & nodCtl.Name & " in " & strResource)
                    End Select
                    ctl.Name = nodCtl.GetAttribute("Name")
                    ctl.Text = nodCtl.GetAttribute("Text")
                    ctl.DataField = nodCtl.GetAttribute("DataField")
                    ctl.Visible = nodCtl.GetAttribute("Visible") <> "False"
                    ctl.Left = fncAttr(nodCtl, "Left", 0)
                    ctl.Top = fncAttr(nodCtl, "Top", 0)
                    ctl.Width = fncAttr(nodCtl, "Width", 0)
                    ctl.FontSize = fncAttr(nodCtl, "FontSize", ctl.FontSize)
                    If nodCtl.HasAttribute("Alignment") Then ctl.Alignment = nodCtl.GetAttribute("Alignment")
                    sec.Controls.Add(ctl)
                Next
                Sections.Add(sec.Name, sec)
            Next
        End Sub

        Private Shared Function fncAttr(ByVal nod As XmlElement, ByVal strName As String, ByVal sngDefault As Single) As Single
            If Not nod.HasAttribute(strName) Then Return sngDefault
            Return Single.Parse(nod.GetAttribute(strName), Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' Runs the report: DataInitialize, then FetchData until EOF, each record bound and
        ''' formatted; then the records are laid out on pages under the page header.
        ''' </summary>
        Public Sub Run()
            Dim secHeader As Section = fncSection("PageHeader")
            Dim secDetail As Section = fncSection("Detail")
            Dim secFooter As Section = fncSection("PageFooter")
            Me.Document = New ARDoc.Document With {.PaperWidth = msngPaperWidth, .PaperHeight = msngPaperHeight, .Margin = msngMargin}

            RaiseEvent DataInitialize(Me, EventArgs.Empty)

            Dim lstRows As New List(Of ARDoc.Page)
            Do
                Dim e As New FetchEventArgs
                RaiseEvent FetchData(Me, e)
                If e.EOF Then Exit Do
                subBind(secDetail, 0, 0)
                secDetail.mlstBookmarks.Clear()
                secDetail.subFormat()
                Dim pgRow As New ARDoc.Page
                pgRow.subAdd(secDetail, 0, True)
                pgRow.Bookmarks.AddRange(secDetail.mlstBookmarks)
                lstRows.Add(pgRow)
            Loop

            Dim sngBody As Single = msngPaperHeight - 2 * msngMargin - secHeader.Height - secFooter.Height
            Dim intPerPage As Integer = Math.Max(1, CInt(Math.Floor(sngBody / Math.Max(secDetail.Height, 0.01F) + 0.001)))
            Dim intPages As Integer = Math.Max(1, CInt(Math.Ceiling(lstRows.Count / intPerPage)))
            For intPage As Integer = 1 To intPages
                Dim pg As New ARDoc.Page
                subBind(secHeader, intPage, intPages)
                secHeader.subFormat()
                pg.subAdd(secHeader, 0, False)
                Dim sngTop As Single = secHeader.Height
                For intI As Integer = (intPage - 1) * intPerPage To Math.Min(intPage * intPerPage, lstRows.Count) - 1
                    pg.subAppend(lstRows(intI), sngTop)
                    For Each strMark As String In lstRows(intI).Bookmarks
                        Me.Document.Bookmarks.Add(New ARDoc.Bookmark With {.Text = strMark, .PageNumber = intPage})
                    Next
                    sngTop += secDetail.Height
                Next
                subBind(secFooter, intPage, intPages)
                secFooter.subFormat()
                pg.subAdd(secFooter, msngPaperHeight - 2 * msngMargin - secFooter.Height, False)
                Me.Document.Pages.Add(pg)
            Next
        End Sub

        Private Function fncSection(ByVal strName As String) As Section
            If Sections.ContainsKey(strName) Then Return Sections(strName)
            Return New Section With {.Name = strName}
        End Function

        Private Sub subBind(ByVal sec As Section, ByVal intPage As Integer, ByVal intPages As Integer)
            For Each ctl As ARControl In sec.Controls
                Select Case ctl.DataField
                    Case ""
                    Case "=PageNumber"
                        ctl.Text = CStr(intPage)
                    Case "=PageCount"
                        If TypeOf ctl Is TextBox AndAlso CType(ctl, TextBox).SummaryRunning = SummaryRunning.All Then
                            ctl.Text = CStr(intPage)
                        Else
                            ctl.Text = CStr(intPages)
                        End If
                    Case Else
                        If Fields.Contains(ctl.DataField) AndAlso Fields(ctl.DataField).Value IsNot Nothing Then
                            ctl.Text = CStr(Fields(ctl.DataField).Value)
                        Else
                            ctl.Text = ""
                        End If
                End Select
            Next
        End Sub
    End Class

    ''' <summary>
    ''' The preview: page buttons, the bookmarks, and the page drawn as laid out.
    ''' </summary>
    Public Class Viewer
        Inherits UserControl

        Private mdoc As ARDoc.Document
        Private mintPage As Integer
        Private ReadOnly mpnlTool As New Panel With {.Dock = DockStyle.Top, .Height = 32}
        Private ReadOnly mbtnPrev As New Button With {.Text = "前頁", .Left = 4, .Top = 4, .Width = 60}
        Private ReadOnly mbtnNext As New Button With {.Text = "次頁", .Left = 68, .Top = 4, .Width = 60}
        Private ReadOnly mlblPage As New System.Windows.Forms.Label With {.Left = 136, .Top = 9, .AutoSize = True}
        Private ReadOnly mtvwMarks As New TreeView With {.Dock = DockStyle.Left, .Width = 180}
        Private ReadOnly mpnlPage As New PagePanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .BackColor = Color.DimGray}

        Public Sub New()
            mpnlTool.Controls.AddRange({mbtnPrev, mbtnNext, mlblPage})
            Controls.Add(mpnlPage)
            Controls.Add(mtvwMarks)
            Controls.Add(mpnlTool)
            AddHandler mbtnPrev.Click, Sub() subShowPage(mintPage - 1)
            AddHandler mbtnNext.Click, Sub() subShowPage(mintPage + 1)
            AddHandler mtvwMarks.AfterSelect, Sub(s, e) If e.Node.Tag IsNot Nothing Then subShowPage(CInt(e.Node.Tag))
        End Sub

        Public Property Document As ARDoc.Document
            Get
                Return mdoc
            End Get
            Set(ByVal value As ARDoc.Document)
                mdoc = value
                mtvwMarks.Nodes.Clear()
                For Each bm As ARDoc.Bookmark In mdoc.Bookmarks
                    Dim nodes As TreeNodeCollection = mtvwMarks.Nodes
                    For Each strPart As String In bm.Text.Split("\"c)
                        Dim nod As TreeNode = nodes.Cast(Of TreeNode).FirstOrDefault(Function(n) n.Text = strPart)
                        If nod Is Nothing Then nod = nodes.Add(strPart) : nod.Tag = bm.PageNumber - 1
                        nodes = nod.Nodes
                    Next
                Next
                subShowPage(0)
            End Set
        End Property

        Private Sub subShowPage(ByVal intPage As Integer)
            If mdoc Is Nothing OrElse intPage < 0 OrElse intPage >= mdoc.Pages.Count Then Return
            mintPage = intPage
            mlblPage.Text = (intPage + 1) & " / " & mdoc.Pages.Count
            mpnlPage.subShow(mdoc, mdoc.Pages(intPage))
        End Sub

        Private Class PagePanel
            Inherits Panel
            Private Const C_DPI As Single = 96
            Private mdoc As ARDoc.Document
            Private mpg As ARDoc.Page

            Public Sub New()
                DoubleBuffered = True
            End Sub

            Public Sub subShow(ByVal doc As ARDoc.Document, ByVal pg As ARDoc.Page)
                mdoc = doc : mpg = pg
                subSize()
            End Sub

            ''' <summary>
            ''' The page fits the width of the panel.
            ''' </summary>
            Private ReadOnly Property msngZoom As Single
                Get
                    Return Math.Max(0.3F, Math.Min(1.5F, (ClientSize.Width - 40) / (mdoc.PaperWidth * C_DPI)))
                End Get
            End Property

            Private Sub subSize()
                If mdoc Is Nothing Then Return
                AutoScrollMinSize = New Size(0, CInt(mdoc.PaperHeight * C_DPI * msngZoom) + 40)
                Invalidate()
            End Sub

            Protected Overrides Sub OnResize(ByVal e As EventArgs)
                MyBase.OnResize(e)
                subSize()
            End Sub

            Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
                MyBase.OnPaint(e)
                If mpg Is Nothing Then Return
                Dim g As Graphics = e.Graphics
                g.TranslateTransform(AutoScrollPosition.X + 20, AutoScrollPosition.Y + 20)
                g.ScaleTransform(msngZoom, msngZoom)
                g.FillRectangle(Brushes.White, 0, 0, mdoc.PaperWidth * C_DPI, mdoc.PaperHeight * C_DPI)
                Dim sngM As Single = mdoc.Margin * C_DPI
                For Each band As ARDoc.PageBand In mpg.Bands
                    Using br As New SolidBrush(band.BackColor)
                        g.FillRectangle(br, sngM, sngM + band.Top * C_DPI, (mdoc.PaperWidth - 2 * mdoc.Margin) * C_DPI, band.Height * C_DPI)
                    End Using
                Next
                For Each itm As ARDoc.PageItem In mpg.Items
                    Dim rc As New RectangleF(sngM + itm.Left * C_DPI, sngM + itm.Top * C_DPI, itm.Width * C_DPI, itm.FontSize * 2.2F)
                    If itm.IsLine Then
                        g.DrawLine(Pens.Black, rc.Left, rc.Top, rc.Right, rc.Top)
                        Continue For
                    End If
                    Using fnt As New Font("IPAGothic", itm.FontSize), sf As New StringFormat(StringFormatFlags.NoWrap)
                        sf.Alignment = If(itm.Alignment = "Right", StringAlignment.Far, If(itm.Alignment = "Center", StringAlignment.Center, StringAlignment.Near))
                        g.DrawString(itm.Text, fnt, Brushes.Black, rc, sf)
                    End Using
                Next
            End Sub
        End Class
    End Class

End Namespace

Namespace DataDynamics.ActiveReports.Document

    ''' <summary>
    ''' The pages of a run report.
    ''' </summary>
    Public Class Document
        Public Pages As New List(Of Page)
        Public Bookmarks As New List(Of Bookmark)
        Public PaperWidth, PaperHeight, Margin As Single

        ''' <summary>
        ''' All pages as text, a form feed between pages.
        ''' </summary>
        Public ReadOnly Property Text As String
            Get
                Return String.Join(vbFormFeed & vbCrLf, Pages.Select(Function(p) p.Text))
            End Get
        End Property

        ''' <summary>
        ''' "Prints" on the named printer: the pages as text on standard output, headed by the
        ''' printer's name.
        ''' </summary>
        Public Sub Print(ByVal strPrinter As String)
            Console.Out.WriteLine("[プリンター: " & strPrinter & "]")
            Console.Out.WriteLine(Text)
            Console.Out.Flush()
        End Sub

        ''' <summary>
        ''' The PDF export: the pages as text to the file.
        ''' </summary>
        Public Sub ExportPdf(ByVal strFile As String)
            File.WriteAllText(strFile, Text, New System.Text.UTF8Encoding(False))
        End Sub
    End Class

    Public Class Bookmark
        Public Text As String
        Public PageNumber As Integer
    End Class

    ''' <summary>
    ''' A printed text or line, in inches from the printable area's top left.
    ''' </summary>
    Public Class PageItem
        Public Text As String
        Public Left, Top, Width, FontSize As Single
        Public Alignment As String
        Public IsLine As Boolean
    End Class

    ''' <summary>
    ''' A detail record's band with its back colour.
    ''' </summary>
    Public Class PageBand
        Public Top, Height As Single
        Public BackColor As Color
    End Class

    Public Class Page
        Public Items As New List(Of PageItem)
        Public Bands As New List(Of PageBand)
        Friend Bookmarks As New List(Of String)

        ''' <summary>
        ''' Text columns per inch.
        ''' </summary>
        Private Const C_CPI As Single = 12

        Friend Sub subAdd(ByVal sec As Section, ByVal sngTop As Single, ByVal blnBand As Boolean)
            If blnBand Then Bands.Add(New PageBand With {.Top = sngTop, .Height = sec.Height, .BackColor = sec.BackColor})
            For Each ctl As ARControl In sec.Controls.Where(Function(c) c.Visible)
                Items.Add(New PageItem With {.Text = ctl.Text, .Left = ctl.Left, .Top = sngTop + ctl.Top, .Width = ctl.Width,
                                             .FontSize = ctl.FontSize, .Alignment = ctl.Alignment, .IsLine = TypeOf ctl Is Line})
            Next
        End Sub

        Friend Sub subAppend(ByVal pg As Page, ByVal sngTop As Single)
            For Each band As PageBand In pg.Bands
                Bands.Add(New PageBand With {.Top = sngTop + band.Top, .Height = band.Height, .BackColor = band.BackColor})
            Next
            For Each itm As PageItem In pg.Items
                Items.Add(New PageItem With {.Text = itm.Text, .Left = itm.Left, .Top = sngTop + itm.Top, .Width = itm.Width,
                                             .FontSize = itm.FontSize, .Alignment = itm.Alignment, .IsLine = itm.IsLine})
            Next
        End Sub

        ''' <summary>
        ''' The page as text lines: the items of one Top on one line, placed by Left on a grid of
        ''' 12 columns an inch (full-width characters take two), trailing spaces dropped; a Line is a
        ''' row of dashes.
        ''' </summary>
        Public ReadOnly Property Lines As List(Of String)
            Get
                Dim lst As New List(Of String)
                For Each grp In Items.GroupBy(Function(i) Math.Round(i.Top, 2)).OrderBy(Function(g) g.Key)
                    Dim sb As New System.Text.StringBuilder
                    Dim intLen As Integer = 0
                    For Each itm As PageItem In grp.OrderBy(Function(i) i.Left)
                        Dim strText As String = If(itm.IsLine, New String("-"c, CInt(itm.Width * C_CPI)), If(itm.Text, "").TrimEnd)
                        Dim intWidth As Integer = fncWidth(strText)
                        Dim intCol As Integer = CInt(itm.Left * C_CPI)
                        If itm.Alignment = "Right" Then intCol = CInt((itm.Left + itm.Width) * C_CPI) - intWidth
                        If itm.Alignment = "Center" Then intCol += (CInt(itm.Width * C_CPI) - intWidth) \ 2
                        If intCol < intLen + If(intLen > 0, 1, 0) Then intCol = intLen + If(intLen > 0, 1, 0)
                        sb.Append(" "c, intCol - intLen).Append(strText)
                        intLen = intCol + intWidth
                    Next
                    lst.Add(sb.ToString.TrimEnd)
                Next
                Return lst
            End Get
        End Property

        Public ReadOnly Property Text As String
            Get
                Return String.Join(vbCrLf, Lines)
            End Get
        End Property

        Private Shared Function fncWidth(ByVal strText As String) As Integer
            Return strText.Sum(Function(c) If(AscW(c) > &HFF AndAlso Not (AscW(c) >= &HFF61 AndAlso AscW(c) <= &HFF9F), 2, 1))
        End Function
    End Class

End Namespace
