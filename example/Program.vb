Imports System.Windows
Imports System.Windows.Controls
Imports SelmeNex.OBDAVIAPrintSave

''' <summary>
''' Example program: a window with a DataGrid and a button for each job of the library.
''' </summary>
Module Program
    ''' <summary>
    ''' WPF controls need a single-threaded apartment, so Main must carry STAThread before any
    ''' control is created.
    ''' </summary>
    <STAThread>
    Sub Main()
        ' The DataGrid auto-generates one column per property of these anonymous objects: Part,
        ' Count and Price.
        Dim rows = {New With {.Part = "Bolt", .Count = 12, .Price = 0.25},
                    New With {.Part = "Nut", .Count = 40, .Price = 0.1},
                    New With {.Part = "Washer", .Count = 75, .Price = 0.05}}
        Dim grid As New DataGrid With {.ItemsSource = rows}

        Dim printButton As New Button With {.Content = "Print"}
        AddHandler printButton.Click,
            Sub()
                ' Only the title is set here, so the margin passed on the next line is whatever
                ' PrinterProperties holds by default.
                Dim settings As New PrinterProperties With {.PrintTitle = "Parts in Stock"}
                Dim printer As IGWSPrintControl = New OBDAVIAPrintControl(settings.PrintTitle, settings.PrintMargin)
                ' Each handler captures the same grid, so printing and saving render it as it
                ' currently looks.
                printer.PrintUIElement(grid)
            End Sub
        Dim jpgButton As New Button With {.Content = "Save JPG"}
        AddHandler jpgButton.Click, Sub() OBDAVIASaveImage.CreateImageFileJPG(grid, 2, 90)
        Dim bmpButton As New Button With {.Content = "Save BMP"}
        AddHandler bmpButton.Click, Sub() OBDAVIASaveImage.CreateImageFileBMP(grid, 1)

        Dim buttons As New StackPanel With {.Orientation = Orientation.Horizontal}
        buttons.Children.Add(printButton)
        buttons.Children.Add(jpgButton)
        buttons.Children.Add(bmpButton)
        ' The buttons dock at the top, and the grid, added last, fills the rest because
        ' LastChildFill defaults to True.
        DockPanel.SetDock(buttons, Dock.Top)
        Dim panel As New DockPanel
        panel.Children.Add(buttons)
        panel.Children.Add(grid)

        Dim app As New Application
        ' Run blocks until the window closes.
        app.Run(New Window With {.Title = "Print and Save Example", .Width = 480, .Height = 320, .Content = panel})
    End Sub
End Module
