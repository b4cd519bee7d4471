' Holds print settings (description, title, margin, title font size, weight, colour and stretch)
' as plain read/write properties, each backed by a private field. The constructor fills every
' field through LoadDefaults, so a new instance starts fully set. No setter checks or changes its
' value.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Media
Imports System.Windows.Automation
Imports Microsoft.Win32

''' <summary>
''' Holds the same print settings as OBDAVIAPrintControl, with the same defaults. Change both sets
''' of defaults together to keep them alike.
''' </summary>
Public Class PrinterProperties

    ''' <summary>
    ''' Without LoadDefaults the strings would start as Nothing and the margin and font size as
    ''' zero.
    ''' </summary>
    Public Sub New()
        LoadDefaults()
    End Sub

    Private Sub LoadDefaults()
        m_PrintDescription = "OBDAVIA Framework Print"
        ' OBDAVIAPrintControl adds its title TextBlock only when the title is not String.Empty, so
        ' this default prints no heading.
        m_PrintTitle = String.Empty
        m_PrintFontSize = 36
        ' OBDAVIAPrintControl builds a Thickness from this one value, so 100 units go on each
        ' side: a page 816 units wide leaves 616 for content.
        m_PrintMargin = 100
        m_PrintFontWeight = FontWeights.Bold
        m_PrintForeground = Colors.Maroon
        ' Uniform scales the content to fit the Viewbox while keeping its aspect ratio.
        m_PrintStretch = System.Windows.Media.Stretch.Uniform
    End Sub
    Public Property PrintDescription() As String
        Get
            Return m_PrintDescription
        End Get
        Set(value As String)
            m_PrintDescription = value
        End Set
    End Property
    Private m_PrintDescription As String
    Public Property PrintTitle() As String
        Get
            Return m_PrintTitle
        End Get
        Set(value As String)
            m_PrintTitle = value
        End Set
    End Property
    Private m_PrintTitle As String

    Public Property PrintMargin() As Double
        Get
            Return m_PrintMargin
        End Get
        Set(value As Double)
            m_PrintMargin = value
        End Set
    End Property
    Private m_PrintMargin As Double
    Public Property PrintFontSize() As Double
        Get
            Return m_PrintFontSize
        End Get
        Set(value As Double)
            m_PrintFontSize = value
        End Set
    End Property
    Private m_PrintFontSize As Double

    Public Property PrintFontWeight() As FontWeight
        Get
            Return m_PrintFontWeight
        End Get
        Set(value As FontWeight)
            m_PrintFontWeight = value
        End Set
    End Property
    Private m_PrintFontWeight As FontWeight


    Public Property PrintForeground() As Color
        Get
            Return m_PrintForeground
        End Get
        Set(value As Color)
            m_PrintForeground = value
        End Set
    End Property
    Private m_PrintForeground As Color

    Public Property PrintStretch() As System.Windows.Media.Stretch
        Get
            Return m_PrintStretch
        End Get
        Set(value As System.Windows.Media.Stretch)
            m_PrintStretch = value
        End Set
    End Property
    Private m_PrintStretch As System.Windows.Media.Stretch
End Class
