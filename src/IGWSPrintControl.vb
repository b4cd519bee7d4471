Imports System.Windows
Imports System.Windows.Media

''' <summary>
''' Print Control interface to print out a UI Element under a title.
''' </summary>
Public Interface IGWSPrintControl
    ''' <summary>
    ''' Prints the UI Element
    ''' </summary>
    ''' <param name="objPrint">UIElement to be printed</param>
    Sub PrintUIElement(ByVal objPrint As UIElement)
    ''' <summary>
    ''' Printer Descriptive Name
    ''' </summary>
    Property PrintDescription() As String
    ''' <summary>
    ''' The Title of the UI Element
    ''' </summary>
    Property PrintTitle() As String
    ''' <summary>
    ''' The print Margin
    ''' </summary>
    Property PrintMargin() As Double
    ''' <summary>
    ''' Font Size of the Title
    ''' </summary>
    Property PrintFontSize() As Double
    ''' <summary>
    ''' Font Weight Setting for Font Size
    ''' </summary>
    Property PrintFontWeight() As FontWeight
    ''' <summary>
    ''' Print Foreground Setting for the Font Size.
    ''' </summary>
    Property PrintForeground() As System.Windows.Media.Color
    ''' <summary>
    ''' Sets how the Image will be Stretched when printing it to Screen.
    ''' </summary>
    Property PrintStretch() As System.Windows.Media.Stretch
End Interface
