Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Media
Imports System.Windows.Automation
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

''' <summary>
''' Print Control to be able to print out Data Grid Output.
''' </summary>
Public NotInheritable Class OBDAVIAPrintControl
    Implements IGWSPrintControl
    ''' <summary>
    ''' Create The OBDAVIA Printer object
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Create The OBDAVIA Printer Control
    ''' </summary>
    ''' <param name="printTitle">Name of the Print Title</param>
    Public Sub New(ByVal printTitle As String, Optional ByVal printMargin As Double = 100)
        ' The margin is in device-independent units (1/96 inch) and applies to all four sides of
        ' the printed content, so the default of 100 leaves about an inch on each edge.
        _printTitle = printTitle
        _printMargin = printMargin
    End Sub
    ''' <summary>
    ''' Prints the UI Element
    ''' </summary>
    ''' <param name="objPrint">UIElement to be printed</param>
    Public Overloads Sub PrintUIElement(ByVal objPrint As UIElement) Implements IGWSPrintControl.PrintUIElement
        CreateUIElement(objPrint)
    End Sub
    ''' <summary>
    ''' Creates The print Dialog
    ''' </summary>
    Private Sub CreateUIElement(ByVal objPrint As UIElement)

        Dim dialog As PrintDialog = New PrintDialog()

        ' ShowDialog returns a nullable Boolean, so a cancelled or closed dialog does not equal
        ' True and nothing is printed.
        If dialog.ShowDialog() = True Then
            'Create a grid for margins and store the print control within it. 
            Dim printGrid As Grid = New Grid()
            ' The outer grid is sized to the printable area so the viewbox inside it scales the
            ' content to one page.
            printGrid.Width = dialog.PrintableAreaWidth
            printGrid.Height = dialog.PrintableAreaHeight
            'print control in a resizable viewbox.
            Dim vb As Viewbox = New Viewbox()

            printGrid.Children.Add(vb)

            With vb
                .HorizontalAlignment = Windows.HorizontalAlignment.Center
                .VerticalAlignment = Windows.VerticalAlignment.Center
                ' The margin is taken out of the page before scaling. For example, a printable
                ' width of 768 with a margin of 100 leaves 568 for the title and content.
                .Margin = New Thickness(PrintMargin)
                .Stretch = PrintStretch
            End With
            ' The element is painted into a rectangle through a VisualBrush rather than added to
            ' this grid. A WPF element can have only one visual parent, so the on-screen element
            ' stays where it is.
            Dim objRect As New System.Windows.Shapes.Rectangle
            Dim wpfElement As FrameworkElement = TryCast(objPrint, FrameworkElement)

            ' ActualWidth and ActualHeight are zero for an element that has not been laid out,
            ' which gives an empty rectangle. An element that is not a FrameworkElement has no
            ' actual size, so it is stretched to the full page.
            If wpfElement IsNot Nothing Then
                objRect.Height = wpfElement.ActualHeight
                objRect.Width = wpfElement.ActualWidth
            Else
                objRect.Height = dialog.PrintableAreaHeight
                objRect.Width = dialog.PrintableAreaWidth
            End If
            Dim objGrid As New Grid
            Dim firstRow As New RowDefinition()
            Dim secondRow As New RowDefinition()

            ' The title row is only as tall as the title, and the content row takes whatever
            ' height is left.
            firstRow.Height = GridLength.Auto
            secondRow.Height = New GridLength(1, GridUnitType.Star)
            objGrid.RowDefinitions.Add(firstRow)
            objGrid.RowDefinitions.Add(secondRow)
            Dim vbrush As New VisualBrush(objPrint)
            objRect.Fill = vbrush
            Dim tb As New TextBlock
            With tb
                .Text = PrintTitle
                .FontSize = PrintFontSize
                .FontWeight = PrintFontWeight
                .Foreground = New SolidColorBrush(PrintForeground)
                .VerticalAlignment = Windows.VerticalAlignment.Top
                .HorizontalAlignment = Windows.HorizontalAlignment.Center
            End With
            Grid.SetRow(tb, 0)
            Grid.SetRow(objRect, 1)
            objGrid.Children.Add(objRect)
            'Add Title to the Page
            If PrintTitle <> String.Empty Then
                objGrid.Children.Add(tb)
            End If
            vb.Child = objGrid


            ' The print grid is never shown in a window, so layout must be run by hand here.
            ' Without Measure and Arrange the visual has no size and prints blank.
            printGrid.Measure(New Size(Double.PositiveInfinity, Double.PositiveInfinity))
            printGrid.Arrange(New Rect(0, 0, dialog.PrintableAreaWidth, dialog.PrintableAreaHeight))

            Try
                ' The description is the job name shown in the print queue.
                dialog.PrintVisual(printGrid, PrintDescription)
            Catch ex As Exception
                Throw ex
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Printer Descriptive Name
    ''' </summary>
    Public Property PrintDescription() As String Implements IGWSPrintControl.PrintDescription
        Get
            Return _printDescription
        End Get
        Set(ByVal value As String)
            _printDescription = value
        End Set
    End Property
    Private _printDescription As String = "OBDAVIA Framework Print"
    ''' <summary>
    ''' The Title of the UI Element
    ''' </summary>
    Public Property PrintTitle() As String Implements IGWSPrintControl.PrintTitle
        Get
            Return _printTitle
        End Get
        Set(ByVal value As String)
            _printTitle = value
        End Set
    End Property
    Private _printTitle As String = String.Empty
    ''' <summary>
    ''' The print Margin
    ''' </summary>
    Public Property PrintMargin() As Double Implements IGWSPrintControl.PrintMargin
        Get
            Return _printMargin
        End Get
        Set(ByVal value As Double)
            _printMargin = value
        End Set
    End Property
    ''' <summary>
    ''' These defaults match the values loaded by PrinterProperties.LoadDefaults.
    ''' </summary>
    Private _printMargin As Double = 100
    ''' <summary>
    ''' Font Size of the Title
    ''' </summary>
    Public Property PrintFontSize() As Double Implements IGWSPrintControl.PrintFontSize
        Get
            Return _printFontSize
        End Get
        Set(ByVal value As Double)
            _printFontSize = value
        End Set
    End Property
    Private _printFontSize As Double = 36
    ''' <summary>
    ''' Font Weight Setting for Font Size
    ''' </summary>
    Public Property PrintFontWeight() As FontWeight Implements IGWSPrintControl.PrintFontWeight
        Get
            Return _printFontWeight

        End Get
        Set(ByVal value As FontWeight)
            _printFontWeight = value

        End Set
    End Property
    Private _printFontWeight As FontWeight = FontWeights.Bold
    ''' <summary>
    ''' Print Forewground Setting for the Font Size.
    ''' </summary>
    Public Property PrintForeground() As System.Windows.Media.Color Implements IGWSPrintControl.PrintForeground
        Get
            Return _printForeground

        End Get
        Set(ByVal value As System.Windows.Media.Color)
            _printForeground = value

        End Set
    End Property
    Private _printForeground As System.Windows.Media.Color = Colors.Maroon
    ''' <summary>
    ''' Sets how the Image will be Stretched when printing it to Screen.
    ''' </summary>
    Public Property PrintStretch() As System.Windows.Media.Stretch Implements IGWSPrintControl.PrintStretch
        Get
            Return _printStretch

        End Get
        Set(ByVal value As System.Windows.Media.Stretch)
            _printStretch = value

        End Set
    End Property
    Private _printStretch As System.Windows.Media.Stretch = Stretch.Uniform
End Class
