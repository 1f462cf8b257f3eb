' Stand-in for the printing part of Microsoft.VisualBasic.PowerPacks (PrintForm and the VB6
' Printer), which is not on this machine. The printer itself is a device: this stand-in printer
' writes each job to a file in PrinterFolder (Documents/InfraView/Printer): a PNG of the page with
' the form for PrintForm, the text for Printer.
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.IO

Namespace Microsoft.VisualBasic.PowerPacks.Printing

    Public Module PrinterFolder
        Private job_number As Integer

        ''' <summary>Where the stand-in printer leaves its jobs.</summary>
        Public ReadOnly Property Path As String
            Get
                Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "InfraView", "Printer")
            End Get
        End Property

        ''' <summary>A new file name in the folder for the next job.</summary>
        Public Function NextJobFile(ByVal document_name As String, ByVal extension As String) As String
            Directory.CreateDirectory(Path)
            job_number += 1
            Return IO.Path.Combine(Path, String.Format("{0:yyyyMMdd_HHmmss}_{1}_{2}{3}", Date.Now, job_number, document_name, extension))
        End Function
    End Module

    ''' <summary>
    ''' Prints a form as it is on screen, children included.
    ''' </summary>
    Public Class PrintForm
        Inherits Component

        Private m_settings As New PrinterSettingsStandIn

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property DocumentName As String = "document"
        Public Property PrintFileName As String
        Public Property Form As Form
        Public Property PrintAction As PrintAction = PrintAction.PrintToPrinter

        ''' <summary>Assigning Nothing (no saved settings) keeps the current settings.</summary>
        Public Property PrinterSettings As PrinterSettingsStandIn
            Get
                Return m_settings
            End Get
            Set(ByVal value As PrinterSettingsStandIn)
                If value IsNot Nothing Then m_settings = value
            End Set
        End Property

        ''' <summary>
        ''' Prints the form as it is on screen (taken from the screen: Mono's DrawToBitmap paints only
        ''' the form's background) on a letter page at 100 dots an inch, in the page settings'
        ''' orientation, inside their margins and made smaller to fit. The page is written as a PNG:
        ''' to PrintFileName when printing to a file, else to the printer folder.
        ''' </summary>
        Public Sub Print()
            If Form Is Nothing Then Return
            Form.Refresh()
            Application.DoEvents()
            Dim bounds As Rectangle = Form.RectangleToScreen(Form.ClientRectangle)
            Dim page = m_settings.DefaultPageSettings
            Using image As New Bitmap(Math.Max(1, bounds.Width), Math.Max(1, bounds.Height)), sheet As New Bitmap(If(page.Landscape, 1100, 850), If(page.Landscape, 850, 1100))
                ' Only the part of the form that is on the screen can be taken.
                Dim shown As Rectangle = Rectangle.Intersect(bounds, Screen.FromControl(Form).Bounds)
                Using g As Graphics = Graphics.FromImage(image)
                    If Not shown.IsEmpty Then g.CopyFromScreen(shown.Location, New Point(shown.X - bounds.X, shown.Y - bounds.Y), shown.Size)
                End Using
                Using g As Graphics = Graphics.FromImage(sheet)
                    g.Clear(Color.White)
                    Dim margins = page.Margins
                    Dim area As New Rectangle(margins.Left, margins.Top, sheet.Width - margins.Left - margins.Right, sheet.Height - margins.Top - margins.Bottom)
                    Dim scale As Double = Math.Min(1, Math.Min(area.Width / image.Width, area.Height / image.Height))
                    g.DrawImage(image, area.X, area.Y, CInt(image.Width * scale), CInt(image.Height * scale))
                End Using
                Dim file_name As String
                If PrintAction = PrintAction.PrintToFile AndAlso Not String.IsNullOrEmpty(PrintFileName) Then
                    file_name = PrintFileName
                Else
                    file_name = NextJobFile(DocumentName, ".png")
                End If
                sheet.Save(file_name, ImageFormat.Png)
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' The stand-in printer's settings, which PrintForm keeps: Mono's PrinterSettings throws on its
    ''' page settings while no printer is installed, as here.
    ''' </summary>
    Public Class PrinterSettingsStandIn
        Public Property PrinterName As String = ""
        Public ReadOnly Property DefaultPageSettings As New PageSettingsStandIn

        ''' <summary>The designers assign saved settings (none here) as a PrinterSettings.</summary>
        Public Shared Widening Operator CType(ByVal settings As PrinterSettings) As PrinterSettingsStandIn
            Return If(settings Is Nothing, Nothing, New PrinterSettingsStandIn With {.PrinterName = settings.PrinterName})
        End Operator
    End Class

    Public Class PageSettingsStandIn
        Public Property Landscape As Boolean
        Public ReadOnly Property Margins As New Margins
    End Class

End Namespace

Namespace Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6

    ''' <summary>
    ''' The VB6 Printer object: text is laid out in lines as it is printed, and EndDoc ends the
    ''' job and writes its text to the printer folder.
    ''' </summary>
    Public Class Printer
        Private lines As New List(Of String)
        Private current_line As Text.StringBuilder

        Public Property DeviceName As String = New PrinterSettings().PrinterName
        Public Property CurrentX As Single
        Public Property CurrentY As Single
        Public Property ScaleLeft As Single
        Public Property FontSize As Single = 12
        Public Property FontBold As Boolean
        Public Property FontItalic As Boolean

        ''' <summary>1 twips, 5 inches; the page is 8.5 inches wide.</summary>
        Public Property ScaleMode As Integer = 1

        Private ReadOnly Property units_per_inch As Single
            Get
                Return If(ScaleMode = 5, 1, 1440)
            End Get
        End Property

        Public ReadOnly Property ScaleWidth As Single
            Get
                Return 8.5F * units_per_inch
            End Get
        End Property

        ''' <summary>Prints the items and ends the line.</summary>
        Public Sub Print(ByVal ParamArray items() As Object)
            Write(items)
            lines.Add(current_line.ToString())
            current_line = Nothing
            CurrentY += FontSize * 1.2F / 72 * units_per_inch
        End Sub

        ''' <summary>Prints the items and stays on the line. A new line starts at CurrentX.</summary>
        Public Sub Write(ByVal ParamArray items() As Object)
            If current_line Is Nothing Then
                ' A character is about 0.6 of the font size wide.
                Dim indent As Double = (CurrentX - ScaleLeft) / units_per_inch * 72 / (FontSize * 0.6)
                current_line = New Text.StringBuilder(New String(" "c, CInt(Math.Max(0, Math.Round(indent)))))
            End If
            For Each item As Object In items
                If TypeOf item Is SpcInfo Then
                    current_line.Append(" "c, CType(item, SpcInfo).Count)
                Else
                    current_line.Append(CStr(item))
                End If
            Next
        End Sub

        ''' <summary>Places a picture on the page; the text job notes where and how large.</summary>
        Public Sub PaintPicture(ByVal picture As Image, ByVal x1 As Single, ByVal y1 As Single, Optional ByVal width1 As Object = Nothing, Optional ByVal height1 As Object = Nothing, Optional ByVal x2 As Object = Nothing, Optional ByVal y2 As Object = Nothing, Optional ByVal width2 As Object = Nothing, Optional ByVal height2 As Object = Nothing)
            Dim width As Single = If(width1 Is Nothing, picture.Width, CSng(width1))
            Dim height As Single = If(height1 Is Nothing, picture.Height, CSng(height1))
            lines.Add(String.Format("[picture {0}x{1} px at ({2}, {3}) size {4} x {5}]", picture.Width, picture.Height, x1, y1, width, height))
        End Sub

        ''' <summary>Ends the job: its text goes to a file in the printer folder.</summary>
        Public Sub EndDoc()
            If current_line IsNot Nothing Then lines.Add(current_line.ToString())
            File.WriteAllLines(NextJobFile("report", ".txt"), lines)
            lines.Clear()
            current_line = Nothing
            CurrentX = 0
            CurrentY = 0
        End Sub
    End Class

    Public Class PrinterCollection
        Private ReadOnly m_printers As New List(Of Printer) From {New Printer}

        Public ReadOnly Property Count As Integer
            Get
                Return m_printers.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Printer
            Get
                Return m_printers(index)
            End Get
        End Property
    End Class

    Public Module PrinterGlobals
        ''' <summary>The printers on this machine: the stand-in printer alone.</summary>
        Public ReadOnly Printers As New PrinterCollection
    End Module

End Namespace
