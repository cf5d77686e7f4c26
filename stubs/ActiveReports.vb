' Stand-in for the report engine DataDynamics.ActiveReports (a renderer): runs a report as the code
' expects. LoadLayout builds the sections and their controls, in order, from the embedded layout;
' Run raises DataInitialize, then FetchData until EOF, binds each control's DataField, breaks the
' groups on their field, keeps the sums of the summary text boxes and the page count, and raises
' each section's Format before laying it on a page. The pages go to a preview window, to the printer
' stand-in, or into a PDF file (PDFsharp).
Imports System.Xml
Imports DataDynamics.ActiveReports.Document

Namespace DataDynamics.ActiveReports

    Public Enum SummaryRunning
        None
        Group
        All
    End Enum

    Public Enum SummaryType
        None
        SubTotal
        GrandTotal
        PageCount
    End Enum

    ''' <summary>Positions and sizes are in inches.</summary>
    Public MustInherit Class ARControl
        Public Name As String = ""
        Public Left As Single
        Public Top As Single
        Public Width As Single
        Public Height As Single
        Public Visible As Boolean = True
        Public DataField As String = ""
    End Class

    Public Class Label
        Inherits ARControl
        Public Text As String = ""
        Public BackColor As Color = Color.Transparent
        Public FontSize As Single = 8
        ''' <summary>Left, Center or Right.</summary>
        Public Alignment As String = "Left"
    End Class

    Public Class TextBox
        Inherits Label
        Public SummaryType As SummaryType
        ''' <summary>
        ''' This stub reads SummaryRunning from the layout but Run never consults it. Subtotals
        ''' always reset at the header named in SummaryGroup, and grand totals never reset. In
        ''' ActiveReports, SummaryRunning decides whether a summary accumulates as a running value
        ''' across groups or the whole report.
        ''' </summary>
        Public SummaryRunning As SummaryRunning
        Public SummaryGroup As String = ""
        Friend mdecSum As Decimal
    End Class

    Public Class Line
        Inherits ARControl
        Public X1 As Single
        Public Y1 As Single
        Public X2 As Single
        Public Y2 As Single
    End Class

    Public Class Section
        Public Name As String = ""
        Public Height As Single
        Public Visible As Boolean = True
        Public ReadOnly Controls As New List(Of ARControl)
        Public Event Format As EventHandler

        Friend Sub subFormat()
            RaiseEvent Format(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class ReportHeader
        Inherits Section
    End Class
    Public Class PageHeader
        Inherits Section
    End Class
    Public Class GroupHeader
        Inherits Section
        Public DataField As String = ""
    End Class
    Public Class GroupFooter
        Inherits Section
    End Class
    Public Class PageFooter
        Inherits Section
    End Class
    Public Class ReportFooter
        Inherits Section
    End Class
    Public Class Detail
        Inherits Section
        Friend mobjReport As ActiveReport

        ''' <summary>Adds a bookmark to the page being laid, once per text in a row.</summary>
        Public Sub AddBookmark(ByVal strText As String)
            Dim doc As Document.Document = mobjReport.Document
            If doc.Bookmarks.Count = 0 OrElse doc.Bookmarks(doc.Bookmarks.Count - 1).Text <> strText Then
                doc.Bookmarks.Add(New Bookmark With {.Text = strText, .PageNo = doc.Pages.Count + If(mobjReport.mblnNewPage, 1, 0)})
            End If
        End Sub
    End Class

    Public Class Field
        Public Name As String = ""
        Public Value As Object
    End Class

    Public Class FieldCollection
        Inherits List(Of Field)

        Public Overloads Sub Add(ByVal strName As String)
            MyBase.Add(New Field With {.Name = strName})
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal strName As String) As Field
            Get
                Return Find(Function(f) f.Name = strName)
            End Get
        End Property
    End Class

    Public Class SectionCollection
        Inherits List(Of Section)

        Default Public Overloads ReadOnly Property Item(ByVal strName As String) As Section
            Get
                Return Find(Function(s) s.Name = strName)
            End Get
        End Property
    End Class

    Public Class ActiveReport
        Public ReadOnly Sections As New SectionCollection
        Public ReadOnly Fields As New FieldCollection
        Public Document As New Document.Document
        Public PageWidth As Single = 11.69
        Public PageHeight As Single = 8.27

        Public Class FetchEventArgs
            Inherits EventArgs
            Public EOF As Boolean = True
        End Class

        Public Event DataInitialize As EventHandler
        Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

        Friend mblnNewPage As Boolean = True
        Private msecPageHeader As Section
        Private msecPageFooter As Section
        Private mpag As Page
        Private msngY As Single

        ''' <summary>Builds the sections and their controls, in order, from the embedded layout.</summary>
        Public Sub LoadLayout(ByVal typReport As Type, ByVal strResource As String)
            Dim xml As New XmlDocument
            Using stm As IO.Stream = typReport.Assembly.GetManifestResourceStream(strResource)
                If stm Is Nothing Then Throw New IO.FileNotFoundException("layout not embedded", strResource)
                xml.Load(stm)
            End Using
            PageWidth = FncSingle(xml.DocumentElement, "PageWidth", PageWidth)
            PageHeight = FncSingle(xml.DocumentElement, "PageHeight", PageHeight)
            For Each nodSection As XmlElement In xml.DocumentElement.SelectNodes("Section")
                Dim sec As Section
                Select Case nodSection.GetAttribute("Type")
                    Case "ReportHeader" : sec = New ReportHeader
                    Case "PageHeader" : sec = New PageHeader
                    Case "GroupHeader" : sec = New GroupHeader With {.DataField = nodSection.GetAttribute("DataField")}
                    Case "Detail" : sec = New Detail With {.mobjReport = Me}
                    Case "GroupFooter" : sec = New GroupFooter
                    Case "PageFooter" : sec = New PageFooter
                    Case Else : sec = New ReportFooter
                End Select
                sec.Name = nodSection.GetAttribute("Name")
                sec.Height = FncSingle(nodSection, "Height", 0)
                For Each nodControl As XmlElement In nodSection.ChildNodes.OfType(Of XmlElement)()
                    sec.Controls.Add(FncControl(nodControl))
                Next
                Sections.Add(sec)
            Next
        End Sub

        Private Shared Function FncSingle(ByVal nod As XmlElement, ByVal strName As String, ByVal sngDefault As Single) As Single
            If Not nod.HasAttribute(strName) Then Return sngDefault
            Return Single.Parse(nod.GetAttribute(strName), Globalization.CultureInfo.InvariantCulture)
        End Function

        Private Shared Function FncControl(ByVal nod As XmlElement) As ARControl
            Dim ctl As ARControl
            Select Case nod.Name
                Case "Line"
                    ctl = New Line With {.X1 = FncSingle(nod, "X1", 0), .Y1 = FncSingle(nod, "Y1", 0), .X2 = FncSingle(nod, "X2", 0), .Y2 = FncSingle(nod, "Y2", 0)}
                Case "TextBox"
                    ctl = New TextBox
                    With CType(ctl, TextBox)
                        If nod.HasAttribute("SummaryType") Then .SummaryType = CType([Enum].Parse(GetType(SummaryType), nod.GetAttribute("SummaryType")), SummaryType)
                        If nod.HasAttribute("SummaryRunning") Then .SummaryRunning = CType([Enum].Parse(GetType(SummaryRunning), nod.GetAttribute("SummaryRunning")), SummaryRunning)
                        .SummaryGroup = nod.GetAttribute("SummaryGroup")
                    End With
                Case Else
                    ctl = New Label
            End Select
            ctl.Name = nod.GetAttribute("Name")
            ctl.Left = FncSingle(nod, "Left", 0)
            ctl.Top = FncSingle(nod, "Top", 0)
            ctl.Width = FncSingle(nod, "Width", 0)
            ctl.Height = FncSingle(nod, "Height", 0)
            ctl.DataField = nod.GetAttribute("DataField")
            If TypeOf ctl Is Label Then
                With CType(ctl, Label)
                    .Text = nod.GetAttribute("Text")
                    .FontSize = FncSingle(nod, "FontSize", .FontSize)
                    If nod.HasAttribute("Alignment") Then .Alignment = nod.GetAttribute("Alignment")
                End With
            End If
            Return ctl
        End Function

        Private Function FncValue(ByVal strField As String, ByVal dicValue As Dictionary(Of String, Object)) As Object
            If dicValue IsNot Nothing Then
                Return If(dicValue.ContainsKey(strField), dicValue(strField), Nothing)
            End If
            Dim fld As Field = Fields(strField)
            Return If(fld Is Nothing, Nothing, fld.Value)
        End Function

        ''' <summary>Fills the section's bound controls: sums for the summary text boxes, the field's
        ''' value (from dicValue when given) for the others.</summary>
        Private Sub subBind(ByVal sec As Section, ByVal dicValue As Dictionary(Of String, Object))
            For Each ctl As ARControl In sec.Controls
                Dim lbl As Label = TryCast(ctl, Label)
                If lbl Is Nothing Then Continue For
                Dim txt As TextBox = TryCast(ctl, TextBox)
                If txt IsNot Nothing AndAlso txt.SummaryType = SummaryType.PageCount Then
                    txt.Text = CStr(Document.Pages.Count)
                ElseIf txt IsNot Nothing AndAlso txt.SummaryType <> SummaryType.None Then
                    txt.Text = txt.mdecSum.ToString("0")
                ElseIf lbl.DataField <> "" Then
                    Dim objValue As Object = FncValue(lbl.DataField, dicValue)
                    lbl.Text = If(objValue Is Nothing OrElse IsDBNull(objValue), "", CStr(objValue))
                End If
            Next
        End Sub

        Private Function FncSection(Of T As Section)() As T
            Return Sections.OfType(Of T)().FirstOrDefault()
        End Function

        ''' <summary>Binds and formats a page header or footer and lays it at sngY.</summary>
        Private Sub subLay(ByVal sec As Section, ByVal sngY As Single)
            subBind(sec, Nothing)
            sec.subFormat()
            mpag.subAdd(sec, sngY)
        End Sub

        ''' <summary>Raises the section's Format and lays it on the page, starting a new page when it
        ''' does not fit.</summary>
        Private Sub subPlace(ByVal sec As Section, ByVal dicValue As Dictionary(Of String, Object))
            If sec Is Nothing Then Exit Sub
            Dim sngBottom As Single = PageHeight - If(msecPageFooter Is Nothing, 0, msecPageFooter.Height) - 0.3!
            If mpag IsNot Nothing AndAlso msngY + sec.Height > sngBottom Then
                subEndPage()
            End If
            mblnNewPage = mpag Is Nothing
            subBind(sec, dicValue)
            sec.subFormat()
            If mpag Is Nothing Then subNewPage()
            If sec.Visible Then
                mpag.subAdd(sec, msngY)
                msngY += sec.Height
            End If
        End Sub

        Private Sub subNewPage()
            mpag = New Page With {.Width = PageWidth, .Height = PageHeight}
            Document.Pages.Add(mpag)
            msngY = 0.3!
            If msecPageHeader IsNot Nothing Then
                subLay(msecPageHeader, msngY)
                msngY += msecPageHeader.Height
            End If
        End Sub

        Private Sub subEndPage()
            If msecPageFooter IsNot Nothing Then subLay(msecPageFooter, PageHeight - msecPageFooter.Height - 0.3!)
            mpag = Nothing
        End Sub

        ''' <summary>Runs the report into Document.Pages.</summary>
        Public Sub Run()
            Document = New Document.Document
            mpag = Nothing
            RaiseEvent DataInitialize(Me, EventArgs.Empty)
            msecPageHeader = FncSection(Of PageHeader)()
            msecPageFooter = FncSection(Of PageFooter)()
            Dim secDetail As Detail = FncSection(Of Detail)()
            Dim lstSummary As List(Of TextBox) = Sections.SelectMany(Function(sec) sec.Controls.OfType(Of TextBox)()).Where(
                Function(txt) txt.SummaryType = SummaryType.SubTotal OrElse txt.SummaryType = SummaryType.GrandTotal).ToList()
            Dim lstHeader As List(Of GroupHeader) = Sections.OfType(Of GroupHeader)().ToList()
            Dim lstFooter As List(Of GroupFooter) = Sections.OfType(Of GroupFooter)().Reverse().ToList()
            Dim strKey(lstHeader.Count - 1) As String
            Dim dicLast As Dictionary(Of String, Object) = Nothing
            Dim blnFirst As Boolean = True

            subNewPage()
            subPlace(FncSection(Of ReportHeader)(), Nothing)
            Do
                Dim eArgs As New FetchEventArgs
                RaiseEvent FetchData(Me, eArgs)
                If eArgs.EOF Then Exit Do

                ' The outermost group whose key changed closes its footers and opens its headers.
                Dim intBreak As Integer = lstHeader.Count
                For intI As Integer = 0 To lstHeader.Count - 1
                    Dim objKey As Object = FncValue(lstHeader(intI).DataField, Nothing)
                    Dim strNew As String = If(objKey Is Nothing, "", CStr(objKey))
                    If (blnFirst OrElse strNew <> strKey(intI)) AndAlso intBreak = lstHeader.Count Then intBreak = intI
                    strKey(intI) = strNew
                Next
                If Not blnFirst Then
                    For intI As Integer = lstHeader.Count - 1 To intBreak Step -1
                        If intI < lstFooter.Count Then subPlace(lstFooter(intI), dicLast)
                    Next
                End If
                For intI As Integer = intBreak To lstHeader.Count - 1
                    For Each txt As TextBox In lstSummary
                        If txt.SummaryType = SummaryType.SubTotal AndAlso txt.SummaryGroup = lstHeader(intI).Name Then txt.mdecSum = 0
                    Next
                    subPlace(lstHeader(intI), Nothing)
                Next
                blnFirst = False

                For Each txt As TextBox In lstSummary
                    Dim objValue As Object = FncValue(txt.DataField, Nothing)
                    Dim decValue As Decimal
                    If objValue IsNot Nothing AndAlso Decimal.TryParse(CStr(objValue), decValue) Then txt.mdecSum += decValue
                Next
                subPlace(secDetail, Nothing)

                dicLast = New Dictionary(Of String, Object)
                For Each fld As Field In Fields
                    dicLast(fld.Name) = fld.Value
                Next
            Loop
            If Not blnFirst Then
                For intI As Integer = lstHeader.Count - 1 To 0 Step -1
                    If intI < lstFooter.Count Then subPlace(lstFooter(intI), dicLast)
                Next
            End If
            subPlace(FncSection(Of ReportFooter)(), dicLast)
            subEndPage()
        End Sub
    End Class

End Namespace

Namespace DataDynamics.ActiveReports.Document

    Public Class Bookmark
        Public Text As String = ""
        ''' <summary>1-based page the bookmark points at.</summary>
        Public PageNo As Integer
    End Class

    ''' <summary>One drawn thing: a text (with its box colour) or a line, in inches.</summary>
    Public Class PageItem
        Public X As Single
        Public Y As Single
        Public W As Single
        Public H As Single
        Public Text As String
        Public BackColor As Color = Color.Transparent
        Public FontSize As Single = 8
        Public Alignment As String = "Left"
        Public IsLine As Boolean
    End Class

    Public Class Page
        Public Width As Single
        Public Height As Single
        Public ReadOnly Items As New List(Of PageItem)

        Friend Sub subAdd(ByVal sec As Section, ByVal sngY As Single)
            For Each ctl As ARControl In sec.Controls
                If Not ctl.Visible Then Continue For
                If TypeOf ctl Is Line Then
                    Dim lin As Line = CType(ctl, Line)
                    Items.Add(New PageItem With {.IsLine = True, .X = lin.X1, .Y = sngY + lin.Y1, .W = lin.X2 - lin.X1, .H = lin.Y2 - lin.Y1})
                Else
                    Dim lbl As Label = CType(ctl, Label)
                    Items.Add(New PageItem With {.X = lbl.Left, .Y = sngY + lbl.Top, .W = lbl.Width, .H = lbl.Height,
                                                 .Text = lbl.Text, .BackColor = lbl.BackColor, .FontSize = lbl.FontSize, .Alignment = lbl.Alignment})
                End If
            Next
        End Sub

        ''' <summary>The page's texts, top to bottom and left to right, one line per row.</summary>
        Public Function FncText() As String
            Dim sb As New Text.StringBuilder
            Dim dblRow As Double = -1
            For Each itm As PageItem In Items.Where(Function(i) Not i.IsLine AndAlso i.Text <> "").OrderBy(Function(i) Math.Round(i.Y, 2)).ThenBy(Function(i) i.X)
                If Math.Round(itm.Y, 2) <> dblRow Then
                    If dblRow >= 0 Then sb.AppendLine()
                    dblRow = Math.Round(itm.Y, 2)
                Else
                    sb.Append(" "c)
                End If
                sb.Append(itm.Text)
            Next
            Return sb.ToString
        End Function

        ''' <summary>Draws the page on a bitmap at the given dots per inch.</summary>
        Public Function FncImage(ByVal sngDpi As Single) As Bitmap
            Dim bmp As New Bitmap(CInt(Width * sngDpi), CInt(Height * sngDpi))
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                For Each itm As PageItem In Items
                    Dim rct As New RectangleF(itm.X * sngDpi, itm.Y * sngDpi, itm.W * sngDpi, itm.H * sngDpi)
                    If itm.IsLine Then
                        g.DrawLine(Pens.Black, rct.X, rct.Y, rct.Right, rct.Bottom)
                        Continue For
                    End If
                    If itm.BackColor.A > 0 Then
                        Using br As New SolidBrush(itm.BackColor)
                            g.FillRectangle(br, rct)
                        End Using
                    End If
                    Using fnt As New Font(FontFamily.GenericSansSerif, itm.FontSize * sngDpi / 96.0!, GraphicsUnit.Point)
                        Using fmt As New StringFormat With {.LineAlignment = StringAlignment.Center, .Alignment = FncAlign(itm.Alignment)}
                            g.DrawString(itm.Text, fnt, Brushes.Black, rct, fmt)
                        End Using
                    End Using
                Next
            End Using
            Return bmp
        End Function

        Friend Shared Function FncAlign(ByVal strAlign As String) As StringAlignment
            Select Case strAlign
                Case "Right" : Return StringAlignment.Far
                Case "Center" : Return StringAlignment.Center
                Case Else : Return StringAlignment.Near
            End Select
        End Function
    End Class

    Public Class Document
        Public ReadOnly Pages As New List(Of Page)
        Public ReadOnly Bookmarks As New List(Of Bookmark)

        ''' <summary>Sends the pages to the printer; the printer is a device, so its stand-in keeps
        ''' what it was sent: the text of each page in PRINT\(printer)_(time).txt under the program
        ''' folder.</summary>
        Public Function Print(ByVal strPrinter As String) As String
            Dim strDir As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PRINT")
            IO.Directory.CreateDirectory(strDir)
            Dim strFile As String = IO.Path.Combine(strDir, If(strPrinter = "", "Printer", strPrinter) & "_" & Now.ToString("yyyyMMddHHmmssfff") & ".txt")
            Using sw As New IO.StreamWriter(strFile)
                For intI As Integer = 0 To Pages.Count - 1
                    sw.WriteLine("---- " & (intI + 1) & " / " & Pages.Count & " ----")
                    sw.WriteLine(Pages(intI).FncText())
                Next
            End Using
            Return strFile
        End Function
    End Class

End Namespace

Namespace DataDynamics.ActiveReports

    ''' <summary>Shows a document's pages one at a time, with buttons to turn them.</summary>
    Public Class Viewer
        Inherits UserControl

        Private mdoc As Document.Document
        Private mintPage As Integer
        Private ReadOnly mpicPage As New PictureBox With {.SizeMode = PictureBoxSizeMode.AutoSize}
        Private ReadOnly mlblPage As New System.Windows.Forms.Label With {.AutoSize = True, .Padding = New Padding(8)}

        Public Sub New()
            Dim pnlPage As New Panel With {.Dock = DockStyle.Fill, .AutoScroll = True}
            pnlPage.Controls.Add(mpicPage)
            Dim pnlBar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 34}
            Dim btnPrev As New Button With {.Text = "◀", .TabStop = False}
            Dim btnNext As New Button With {.Text = "▶", .TabStop = False}
            AddHandler btnPrev.Click, Sub() subPage(-1)
            AddHandler btnNext.Click, Sub() subPage(1)
            pnlBar.Controls.AddRange(New Control() {btnPrev, btnNext, mlblPage})
            Controls.Add(pnlPage)
            Controls.Add(pnlBar)
        End Sub

        Public Property Document As Document.Document
            Get
                Return mdoc
            End Get
            Set(ByVal value As Document.Document)
                mdoc = value
                mintPage = 0
                subPage(0)
            End Set
        End Property

        ''' <summary>Moves intStep pages on and draws the page.</summary>
        Public Sub subPage(ByVal intStep As Integer)
            If mdoc Is Nothing OrElse mdoc.Pages.Count = 0 Then Exit Sub
            mintPage = Math.Max(0, Math.Min(mdoc.Pages.Count - 1, mintPage + intStep))
            mpicPage.Image = mdoc.Pages(mintPage).FncImage(96)
            mlblPage.Text = (mintPage + 1) & " / " & mdoc.Pages.Count
        End Sub
    End Class

End Namespace

Namespace DataDynamics.ActiveReports.Export.Pdf

    ''' <summary>Writes a document's pages into a PDF file through PDFsharp, with a Japanese
    ''' TrueType font from the machine embedded so that the text can be read back.</summary>
    Public Class PdfExport

        Private Class clsFontResolver
            Implements PdfSharp.Fonts.IFontResolver

            Public Function ResolveTypeface(ByVal familyName As String, ByVal bold As Boolean, ByVal italic As Boolean) As PdfSharp.Fonts.FontResolverInfo Implements PdfSharp.Fonts.IFontResolver.ResolveTypeface
                Return New PdfSharp.Fonts.FontResolverInfo("Japanese")
            End Function

            Public Function GetFont(ByVal faceName As String) As Byte() Implements PdfSharp.Fonts.IFontResolver.GetFont
                For Each strDir As String In {"/usr/share/fonts", Environment.GetFolderPath(Environment.SpecialFolder.Fonts)}
                    If strDir = "" OrElse Not IO.Directory.Exists(strDir) Then Continue For
                    Dim strFile As String = IO.Directory.GetFiles(strDir, "ipag*.ttf", IO.SearchOption.AllDirectories).Concat(
                                            IO.Directory.GetFiles(strDir, "*.ttf", IO.SearchOption.AllDirectories)).FirstOrDefault()
                    If strFile IsNot Nothing Then Return IO.File.ReadAllBytes(strFile)
                Next
                Throw New IO.FileNotFoundException("no TrueType font")
            End Function
        End Class

        Public Sub Export(ByVal doc As Document.Document, ByVal strFile As String)
            If PdfSharp.Fonts.GlobalFontSettings.FontResolver Is Nothing Then PdfSharp.Fonts.GlobalFontSettings.FontResolver = New clsFontResolver
            Using pdf As New PdfSharp.Pdf.PdfDocument
                For Each pag As Document.Page In doc.Pages
                    Dim pdfPage As PdfSharp.Pdf.PdfPage = pdf.AddPage()
                    pdfPage.Width = PdfSharp.Drawing.XUnit.FromInch(pag.Width)
                    pdfPage.Height = PdfSharp.Drawing.XUnit.FromInch(pag.Height)
                    Using g As PdfSharp.Drawing.XGraphics = PdfSharp.Drawing.XGraphics.FromPdfPage(pdfPage)
                        For Each itm As Document.PageItem In pag.Items
                            Dim rct As New PdfSharp.Drawing.XRect(itm.X * 72, itm.Y * 72, itm.W * 72, itm.H * 72)
                            If itm.IsLine Then
                                g.DrawLine(PdfSharp.Drawing.XPens.Black, rct.Left, rct.Top, rct.Right, rct.Bottom)
                                Continue For
                            End If
                            If itm.BackColor.A > 0 Then
                                g.DrawRectangle(New PdfSharp.Drawing.XSolidBrush(PdfSharp.Drawing.XColor.FromArgb(itm.BackColor.ToArgb)), rct)
                            End If
                            If itm.Text = "" Then Continue For
                            Dim fmt As New PdfSharp.Drawing.XStringFormat With {.LineAlignment = PdfSharp.Drawing.XLineAlignment.Center}
                            Select Case itm.Alignment
                                Case "Right" : fmt.Alignment = PdfSharp.Drawing.XStringAlignment.Far
                                Case "Center" : fmt.Alignment = PdfSharp.Drawing.XStringAlignment.Center
                                Case Else : fmt.Alignment = PdfSharp.Drawing.XStringAlignment.Near
                            End Select
                            g.DrawString(itm.Text, New PdfSharp.Drawing.XFont("Japanese", itm.FontSize), PdfSharp.Drawing.XBrushes.Black, rct, fmt)
                        Next
                    End Using
                Next
                pdf.Save(strFile)
            End Using
        End Sub
    End Class

End Namespace
