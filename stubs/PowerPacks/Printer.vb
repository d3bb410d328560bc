' Replaces the VB6 Printer of Visual Basic PowerPacks
' (Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer), which cannot be had here.
' It keeps only the 16 members that NorvaNex calls. Units are twips (1440 per inch); the scale is
' the default page's printable area. Print records text runs per page; EndDoc draws the pages with
' System.Drawing and sends them to the default printer as one job.
Imports System
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Text

Namespace Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6

    Public Class Printer
        Private Const TwipsPerPoint As Single = 20
        Private Const TwipsPerHundredthInch As Single = 14.4F
        Private Const ZoneColumns As Integer = 14

        ' A piece of text on a page: its top-left corner in twips, its font and the text.
        Private Structure TextRun
            Public X, Y As Single
            Public Family As String
            Public Size As Single
            Public Text As String
        End Structure

        ' Fixed-pitch Japanese families used when the requested family is not installed.
        Private Shared ReadOnly GothicFallbacks As String() = {"IPAGothic", "IPAMincho", "Noto Sans Mono CJK JP", "VL Gothic"}
        Private Shared ReadOnly MinchoFallbacks As String() = {"IPAMincho", "IPAGothic", "Noto Sans Mono CJK JP", "VL Gothic"}
        Private Shared installed As HashSet(Of String)
        Private Shared measureGraphics As Graphics
        Private Shared ReadOnly MeasureFormat As StringFormat = NewMeasureFormat()

        Private ReadOnly pages As New List(Of List(Of TextRun))
        Private current As New List(Of TextRun)
        Private ReadOnly width, height As Single
        ' Where ScaleLeft/ScaleTop lie from the printing Graphics' origin, in points.
        Private ReadOnly marginX, marginY As Single
        Private fontNameValue As String = "ＭＳ ゴシック"
        Private fontSizeValue As Single = 10
        Private measureFont As Font

        Public Sub New()
            ' The default page's printable area. .NET reports it and puts the Graphics origin at its
            ' corner. Mono reports none and draws from the paper's corner, and without a printer
            ' there is no page at all: there the paper (A4 without a printer) less a hard margin of
            ' 1/4 inch on each side stands for it.
            Dim paper As New SizeF(827, 1169)
            Dim area As RectangleF = RectangleF.Empty
            Try
                Dim ps As PageSettings = New PrinterSettings().DefaultPageSettings
                area = ps.PrintableArea
                If ps.PaperSize.Width > 0 AndAlso ps.PaperSize.Height > 0 Then paper = New SizeF(ps.PaperSize.Width, ps.PaperSize.Height)
                If ps.Landscape AndAlso paper.Width < paper.Height Then paper = New SizeF(paper.Height, paper.Width)
                If ps.Landscape AndAlso area.Width < area.Height Then area = New RectangleF(area.Y, area.X, area.Height, area.Width)
            Catch ex As Exception
            End Try
            If area.Width <= 0 OrElse area.Height <= 0 Then
                area = New RectangleF(25, 25, paper.Width - 50, paper.Height - 50)
                marginX = area.X * TwipsPerHundredthInch / TwipsPerPoint
                marginY = area.Y * TwipsPerHundredthInch / TwipsPerPoint
            End If
            width = area.Width * TwipsPerHundredthInch
            height = area.Height * TwipsPerHundredthInch
            DrawWidth = 1
        End Sub

        Public Property CurrentX As Single
        Public Property CurrentY As Single
        Public ReadOnly Property Page As Integer = 1
        Public Property DrawWidth As Short
        Public Property DrawStyle As Short

        Public ReadOnly Property ScaleLeft As Single
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property ScaleTop As Single
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property ScaleWidth As Single
            Get
                Return width
            End Get
        End Property

        Public ReadOnly Property ScaleHeight As Single
            Get
                Return height
            End Get
        End Property

        Public Property FontName As String
            Get
                Return fontNameValue
            End Get
            Set(value As String)
                fontNameValue = value
                ForgetFont()
            End Set
        End Property

        Public Property FontSize As Single
            Get
                Return fontSizeValue
            End Get
            Set(value As Single)
                fontSizeValue = value
                ForgetFont()
            End Set
        End Property

        ' The widest line of s in the current font, in twips.
        Public Function TextWidth(s As String) As Single
            Dim widest As Single = 0
            For Each line As String In SplitLines(s)
                widest = Math.Max(widest, Measure(line))
            Next
            Return widest
        End Function

        ' The height of s in the current font: its number of lines times the line height.
        Public Function TextHeight(s As String) As Single
            Return SplitLines(s).Count * LineHeight()
        End Function

        ' Prints the arguments on one line and moves to the start of the next line. The first
        ' argument starts at CurrentX; each further one at the next 14-column print zone, as VB6's
        ' comma does; TAB(n) moves to column n (on the next line when already past it).
        Public Sub Print(ParamArray args() As Object)
            Dim zoneNext As Boolean = False
            If args IsNot Nothing Then
                For Each arg As Object In args
                    If TypeOf arg Is TabInfo Then
                        Dim column As Integer = CType(arg, TabInfo).Column
                        If column < 1 Then
                            NextZone()
                        Else
                            Dim x As Single = ScaleLeft + (column - 1) * Measure("0")
                            If CurrentX > x + 0.5F Then NewLine()
                            CurrentX = x
                        End If
                        zoneNext = False
                    ElseIf TypeOf arg Is SpcInfo Then
                        CurrentX += CType(arg, SpcInfo).Count * Measure("0")
                        zoneNext = False
                    Else
                        If zoneNext Then NextZone()
                        PrintText(CStr(arg))
                        zoneNext = True
                    End If
                Next
            End If
            NewLine()
        End Sub

        ' Ends the page; a page with nothing drawn on it is dropped, not printed.
        Public Sub NewPage()
            If current.Count > 0 Then pages.Add(current)
            current = New List(Of TextRun)
            _Page += 1
            CurrentX = 0
            CurrentY = 0
        End Sub

        ' Sends the drawn pages to the default printer as one job (nothing is sent when nothing
        ' was drawn) and starts a fresh document.
        Public Sub EndDoc()
            If current.Count > 0 Then pages.Add(current)
            Dim job As New List(Of List(Of TextRun))(pages)
            pages.Clear()
            current = New List(Of TextRun)
            _Page = 1
            CurrentX = 0
            CurrentY = 0
            If job.Count = 0 Then Return

            Dim index As Integer = 0
            Using doc As New PrintDocument()
                doc.PrintController = New StandardPrintController()
                AddHandler doc.PrintPage,
                    Sub(sender As Object, e As PrintPageEventArgs)
                        DrawPage(e.Graphics, job(index), marginX, marginY)
                        index += 1
                        e.HasMorePages = index < job.Count
                    End Sub
                doc.Print()
            End Using
        End Sub

        Private Shared Sub DrawPage(g As Graphics, runs As List(Of TextRun), dx As Single, dy As Single)
            g.PageUnit = GraphicsUnit.Point
            Dim fonts As New Dictionary(Of String, Font)
            Try
                For Each r As TextRun In runs
                    Dim key As String = r.Family & "|" & r.Size
                    Dim f As Font = Nothing
                    If Not fonts.TryGetValue(key, f) Then
                        ' Sized in world units (points here): Mono's printing surface draws a
                        ' GraphicsUnit.Point font 4/3 too large, a World one right, as .NET does.
                        f = New Font(r.Family, r.Size, FontStyle.Regular, GraphicsUnit.World)
                        fonts.Add(key, f)
                    End If
                    g.DrawString(r.Text, f, Brushes.Black, dx + r.X / TwipsPerPoint, dy + r.Y / TwipsPerPoint, StringFormat.GenericTypographic)
                Next
            Finally
                For Each f As Font In fonts.Values
                    f.Dispose()
                Next
            End Try
        End Sub

        ' Draws text at the current position; each line break in it starts a new line.
        Private Sub PrintText(text As String)
            Dim lines As List(Of String) = SplitLines(text)
            For i As Integer = 0 To lines.Count - 1
                If i > 0 Then NewLine()
                Dim line As String = lines(i)
                Dim body As String = line.TrimStart(" "c)
                If body.Trim().Length > 0 Then
                    ' A line that would run past the bottom of the page starts a new page, as VB6's does.
                    If current.Count > 0 AndAlso CurrentY + LineHeight() > ScaleTop + ScaleHeight Then
                        Dim x As Single = CurrentX
                        NewPage()
                        CurrentX = x
                    End If
                    current.Add(New TextRun With {
                        .X = CurrentX + Measure(line.Substring(0, line.Length - body.Length)),
                        .Y = CurrentY, .Family = ResolveFamily(fontNameValue), .Size = fontSizeValue, .Text = body})
                End If
                CurrentX += Measure(line)
            Next
        End Sub

        Private Sub NewLine()
            CurrentX = ScaleLeft
            CurrentY += LineHeight()
        End Sub

        Private Sub NextZone()
            Dim zone As Single = ZoneColumns * Measure("0")
            CurrentX = ScaleLeft + CSng(Math.Floor((CurrentX - ScaleLeft) / zone + 0.001) + 1) * zone
        End Sub

        ' Splits at CR, LF, CRLF and LFCR; each of these is one break.
        Private Shared Function SplitLines(s As String) As List(Of String)
            Dim lines As New List(Of String)
            Dim start As Integer = 0
            Dim i As Integer = 0
            s = If(s, "")
            Do While i < s.Length
                Dim c As Char = s(i)
                If c = vbCr OrElse c = vbLf Then
                    lines.Add(s.Substring(start, i - start))
                    If i + 1 < s.Length AndAlso s(i + 1) <> c AndAlso (s(i + 1) = vbCr OrElse s(i + 1) = vbLf) Then i += 1
                    start = i + 1
                End If
                i += 1
            Loop
            lines.Add(s.Substring(start))
            Return lines
        End Function

        Private Sub ForgetFont()
            If measureFont IsNot Nothing Then measureFont.Dispose()
            measureFont = Nothing
        End Sub

        ' The current font sized in pixels of one twip each, so that pixel measures are twips
        ' (Mono's MeasureString in points returns pixels, so points are avoided).
        Private Function CurrentFont() As Font
            If measureFont Is Nothing Then
                measureFont = New Font(ResolveFamily(fontNameValue), fontSizeValue * TwipsPerPoint, FontStyle.Regular, GraphicsUnit.Pixel)
            End If
            Return measureFont
        End Function

        ' The line height of the current font, in twips: the height Print advances CurrentY by.
        Private Function LineHeight() As Single
            Return CurrentFont().GetHeight()
        End Function

        ' The advance width of one line of text in the current font, in twips.
        Private Function Measure(line As String) As Single
            If line.Length = 0 Then Return 0
            If measureGraphics Is Nothing Then
                measureGraphics = Graphics.FromImage(New Bitmap(1, 1))
                measureGraphics.PageUnit = GraphicsUnit.Pixel
            End If
            Return measureGraphics.MeasureString(line, CurrentFont(), PointF.Empty, MeasureFormat).Width
        End Function

        Private Shared Function NewMeasureFormat() As StringFormat
            Dim format As New StringFormat(StringFormat.GenericTypographic)
            format.FormatFlags = format.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
            Return format
        End Function

        ' The requested family when it is installed; otherwise a fixed-pitch Japanese one (a
        ' Mincho for a requested 明朝/Mincho, else a Gothic), or the generic monospace family.
        Private Shared Function ResolveFamily(name As String) As String
            If installed Is Nothing Then
                installed = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
                Using fonts As New InstalledFontCollection()
                    For Each family As FontFamily In fonts.Families
                        installed.Add(family.Name)
                    Next
                End Using
            End If
            If Not String.IsNullOrEmpty(name) AndAlso installed.Contains(name) Then Return name
            Dim mincho As Boolean = name IsNot Nothing AndAlso (name.Contains("明朝") OrElse name.IndexOf("mincho", StringComparison.OrdinalIgnoreCase) >= 0)
            For Each candidate As String In If(mincho, MinchoFallbacks, GothicFallbacks)
                If installed.Contains(candidate) Then Return candidate
            Next
            Return FontFamily.GenericMonospace.Name
        End Function
    End Class

End Namespace
