' Shows the cross-section properties of the riser shell at one chosen elevation, as a drawing in
' the viewport and as a table, and copies or exports that table. Rendering the window, confirming
' the elevation dialog and toggling the corroded option each call Update_VP. Update_VP builds the
' shell section, analyzes and draws it, works out the properties of a perfect hollow cylinder and
' refills ListofShells. The grid is then rebuilt from that list. The HTML copy and the Excel
' export read the same list, so they show whatever the last refresh left there.
Imports System.IO
Imports System.Windows
Imports System.Windows.Media
Imports ClosedXML.Excel
Imports ValretroLibraryVB
Imports ValretroLibraryVB.PublicUnits
Imports ValretroLibraryVB.PublicConst
Imports System.Text
Imports ValretroLibraryVB.WPF2
Imports System.Windows.Markup

''' <summary>
''' Window whose only stored state is Elev and ListofShells. The table, the clipboard copy and the
''' workbook all come from ListofShells, so they always agree with each other.
''' </summary>
Public Class WPFShellProps

    'Private Properties
#Region "Private Properties"

    ''' <summary>
    ''' Elevation where the properties are computed. The constructor sets it to 0, and after that
    ''' only the elevation button's dialog changes it.
    ''' </summary>
    Private Property Elev As Double

#End Region

    'Public Properties
#Region "Public Properties"

    ''' <summary>
    ''' Rows of the property table. Value holds the formatted quantity and Format holds the
    ''' actual/ideal ratio. A row whose Value and Format are both blank is treated as a heading by
    ''' the grid, the HTML copy and the Excel export.
    ''' </summary>
    Public Property ListofShells As New List(Of ShellList)

#End Region

    'Constructor
#Region "Constructor"

    ''' <summary>
    ''' InitializeComponent creates the XAML controls, so it has to run before Eyeshot2D is touched
    ''' below.
    ''' </summary>
    Public Sub New()

        'This call is required by the designer.
        InitializeComponent()

        'Setup Defaults
        Elev = 0
        Eyeshot2D.VPDesign.Visibility = Visibility.Visible

    End Sub

#End Region

    'Form Events
#Region "Form Events"

    ''' <summary>
    ''' Builds the table on the first render. It then fits and repaints the viewport so the drawn
    ''' section fills the view.
    ''' </summary>
    Private Sub WPFShellProps_ContentRendered(sender As Object, e As EventArgs) Handles Me.ContentRendered

        'Update Values
        Update_VP()
        Eyeshot2D.VPDesign.ZoomFit()
        Eyeshot2D.VPDesign.Invalidate()
    End Sub

    Private Sub BtnElev_Click(sender As Object, e As EventArgs) Handles BtnElev.Click

        'Call the ElevationInput form to enter the elevation
        Dim ElevValue As Object = Elev
        ' The current elevation is passed in as an Object, and the value comes back through
        ' ElevValue.
        Dim OK As Boolean = SingleInput(ElevValue, uiTypes.Elevation, Unit.Elevation.Flex3, "Elev", "Enter the elevation where shell properties are desired to be calculated.", "Elevation for Properties", "Enter Elevation for Properties")
        ' Elev takes ElevValue whether or not OK was clicked. Only the refresh below depends on
        ' OK.
        Me.Elev = CDbl(ElevValue)

        'Only proceed if clicked OK
        If OK Then Update_VP()

    End Sub

    Public Sub Launch_Form()

        ' Modal: Launch_Form returns only after the window is closed.
        Me.ShowDialog()

    End Sub

    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

#End Region

    'Form Methods
#Region "Form Methods"

    ''' <summary>
    ''' Clears the viewport and labels the elevation button, then builds the section. If the outer
    ''' diameter at Elev is zero, nothing is analyzed and the previous table stays in the grid. If
    ''' Analyze or Draw throws, the list and the grid are both emptied. Otherwise the table is
    ''' refilled in one of two layouts, chosen by the Boolean that Shell_Composite_Elev1 returns.
    ''' </summary>
    Private Sub Update_VP()

        'Only go on if the form is visible
        If Not Eyeshot2D Is Nothing Then
            'Update the elevation on the button
            Eyeshot2D.VPDesign.Clear()
            ' The same button text is reused as the worksheet name and in the title of the Excel
            ' export.
            BtnElev.Content = Unit.Elevation.Flex3.SendStrToForm(Elev, True)

            'Setup the shell
            Dim ShellGlbl As New ClsRectangle_Collection
            ' Shell_Composite_Elev1 fills both collections, one for the nominal thickness and one
            ' for the corroded thickness. RdCorroded decides which collection is analyzed, drawn
            ' and tabulated.
            Dim ShellCorr As New ClsRectangle_Collection
            ' The riser is read from the global stack system on every refresh, so the window
            ' always reflects the current model.
            Dim Shell As RiserSys = GlobalBribeLor.StackSys.Riser

            'Draw the shell only to the selected elevation ( for centroid calcs)
            Dim SingElev As Boolean = Shell.Shell_Composite_Elev1(Elev, Elev, ShellCorr, ShellGlbl)

            'Get the value
            Dim DimOD As Double = Shell.Dims.FindOD(Elev).Inches.Value

            'Only proceed if the OD is not zero
            If Not DimOD.IsZero Then

                'Get the thickness ( either nominal or corroded)
                Dim DimThk As Double = If(RdCorroded.IsChecked, Shell.Dims.FindThk(Elev, True).Inches.Value, Shell.Dims.FindThk(Elev, False).Inches.Value)

                'Get the selected shell
                Dim SelShell As ClsRectangle_Collection = If(RdCorroded.IsChecked, ShellCorr, ShellGlbl)

                'Try all of this
                Try

                    'Analyze the selected shell (get the centroid)
                    SelShell.Analyze()

                    'Draw the selected shell
                    SelShell.Draw(Eyeshot2D.VPDesign)

                    'Zoom the workspace
                    Eyeshot2D.VPDesign.ZoomFit()
                Catch ex As Exception
                    ' A section that fails leaves no table, so no stale or unset values are shown.
                    WPFError.ShowMessage(ex)
                    ListofShells.Clear()
                    GridMain.Children.Clear()
                    Exit Sub
                End Try

                'Determine the section properties of a perfect cylinder
                'Derivation: TWI Report Appendix A.pdf
                Dim IdealArea As Double = (Math.PI / 4) * (DimOD ^ 2 - (DimOD - 2 * DimThk) ^ 2)
                ' Hollow-circle formulas. Example: OD 10 and thickness 0.5 give an inner diameter
                ' of 9. The area is π/4·(100−81) ≈ 14.92, and Ix is π/64·(10000−6561) ≈ 168.81.
                Dim IdealIx As Double = (Math.PI / 64) * (DimOD ^ 4 - (DimOD - 2 * DimThk) ^ 4)
                ' The section modulus divides by the outer-fibre distance OD/2. In the example
                ' that is 168.81/5 ≈ 33.76.
                Dim IdealSx As Double = IdealIx / (DimOD / 2)
                ' rx is √(I/A), which is √(168.81/14.92) ≈ 3.364 in the example. With a thickness
                ' of zero, both area and Ix are 0, so this value and the ratios below come out as
                ' NaN.
                Dim IdealRx As Double = (IdealIx / IdealArea) ^ 0.5

                'Update List of Shells from Section Property Calcs
                ListofShells.Clear()

                'See if the compound shell was calculated and display approrate  properties
                If SingElev Then

                    'Add the numerical averages to the properties
                    ListofShells.Add(New ShellList With {.Parameter = "Numerical Approximation of Cross Section:"})
                    ' The Comb_ values come from the Analyze call above. They are the numerically
                    ' computed properties of the selected collection.
                    ListofShells.Add(New ShellList With {.Parameter = "Angle of Principal Axis relative to Z", .Value = Unit.Angular.Degrees.Places2.SendStrToForm(SelShell.Comb_PrincipalAngleWeak)})
                    ListofShells.Add(New ShellList With {.Parameter = "X Distance to Centroid", .Value = Unit.Length.In_mm.SendStrToForm(SelShell.Comb_Xc)})
                    ' The collection's Y coordinates are shown as the Z axis, so Comb_Yc fills the
                    ' Z row, and Comb_Iy and Comb_Sy fill the Iz and Sz rows.
                    ListofShells.Add(New ShellList With {.Parameter = "Z Distance to Centroid", .Value = Unit.Length.In_mm.SendStrToForm(SelShell.Comb_Yc)})
                    ' Format holds actual/ideal as "0.0##". For example, an area of 14.5 against
                    ' the ideal 14.92 gives 0.97185, shown as "0.972".
                    ListofShells.Add(New ShellList With {.Parameter = "Area", .Value = Unit.Area.In_Cm.SendStrToForm(SelShell.Comb_Area), .Format = Format(SelShell.Comb_Area / IdealArea, "0.0##")})
                    ListofShells.Add(New ShellList With {.Parameter = "Ix:   Mom of Inertia (X axis)", .Value = Unit.MomOfInertia.In_Cm.SendStrToForm(SelShell.Comb_Ix), .Format = Format(SelShell.Comb_Ix / IdealIx, "0.0##")})
                    ' Iz, Imin and Imax are all divided by IdealIx. A perfect circle has the same
                    ' inertia about every centroidal axis, so one ideal value covers every axis.
                    ListofShells.Add(New ShellList With {.Parameter = "Iz:   Mom of Inertia (Z axis)", .Value = Unit.MomOfInertia.In_Cm.SendStrToForm(SelShell.Comb_Iy), .Format = Format(SelShell.Comb_Iy / IdealIx, "0.0##")})
                    ListofShells.Add(New ShellList With {.Parameter = "Imin: Mom of Inertia (Principal Min)", .Value = Unit.MomOfInertia.In_Cm.SendStrToForm(SelShell.Comb_Imin), .Format = Format(SelShell.Comb_Imin / IdealIx, "0.0##")})
                    ListofShells.Add(New ShellList With {.Parameter = "Imax: Mom of Inertia (Principal Max)", .Value = Unit.MomOfInertia.In_Cm.SendStrToForm(SelShell.Comb_Imax), .Format = Format(SelShell.Comb_Imax / IdealIx, "0.0##")})
                    ' Every section modulus is compared with the single ideal IdealSx, for the
                    ' same reason.
                    ListofShells.Add(New ShellList With {.Parameter = "Sx:   Sec Modulus (X axis)", .Value = Unit.Volume.In_Cm.SendStrToForm(SelShell.Comb_Sx), .Format = Format(SelShell.Comb_Sx / IdealSx, "0.0##")})
                    ListofShells.Add(New ShellList With {.Parameter = "Sz:   Sec Modulus (Z axis)", .Value = Unit.Volume.In_Cm.SendStrToForm(SelShell.Comb_Sy), .Format = Format(SelShell.Comb_Sy / IdealSx, "0.0##")})
                    ListofShells.Add(New ShellList With {.Parameter = "Smin: Sec Modulus (Principal Min)", .Value = Unit.Volume.In_Cm.SendStrToForm(SelShell.Comb_Smin), .Format = Format(SelShell.Comb_Smin / IdealSx, "0.0##")})
                    ListofShells.Add(New ShellList With {.Parameter = "Smax: Sec Modulus (Principal Max)", .Value = Unit.Volume.In_Cm.SendStrToForm(SelShell.Comb_Smax), .Format = Format(SelShell.Comb_Smax / IdealSx, "0.0##")})
                    ' Every radius of gyration is compared with the single ideal IdealRx.
                    ListofShells.Add(New ShellList With {.Parameter = "rx:   Rad of Gyration (X axis)", .Value = Unit.Length.In_mm.SendStrToForm(SelShell.Comb_rx), .Format = Format(SelShell.Comb_rx / IdealRx, "0.0##")})
                    ListofShells.Add(New ShellList With {.Parameter = "rz:   Rad of Gyration (Z axis)", .Value = Unit.Length.In_mm.SendStrToForm(SelShell.Comb_ry), .Format = Format(SelShell.Comb_ry / IdealRx, "0.0##")})
                    ListofShells.Add(New ShellList With {.Parameter = "rmin: Rad of Gyration (Min)", .Value = Unit.Length.In_mm.SendStrToForm(SelShell.Comb_rmin), .Format = Format(SelShell.Comb_rmin / IdealRx, "0.0##")})
                    ' A heading row with no Value or Format. It is drawn silver in the grid and
                    ' spans all three columns in both the copy and the export.
                    ListofShells.Add(New ShellList With {.Parameter = "Ideal Cylinder Only Properties"})
                    ListofShells.Add(New ShellList With {.Parameter = "Outer Diameter ", .Value = Unit.Length.In_mm.SendStrToForm(DimOD)})
                    ListofShells.Add(New ShellList With {.Parameter = "Thickness ", .Value = Unit.Length.In_mm.SendStrToForm(DimThk)})
                    ListofShells.Add(New ShellList With {.Parameter = "Area ", .Value = Unit.Area.In_Cm.SendStrToForm(IdealArea)})
                    ListofShells.Add(New ShellList With {.Parameter = "Moment of Inertia ", .Value = Unit.MomOfInertia.In_Cm.SendStrToForm(IdealIx)})
                    ListofShells.Add(New ShellList With {.Parameter = "Section Modulus ", .Value = Unit.Volume.In_Cm.SendStrToForm(IdealSx)})
                    ListofShells.Add(New ShellList With {.Parameter = "Radius of Gyration ", .Value = Unit.Length.In_mm.SendStrToForm(IdealRx)})
                Else

                    'Add the numerical averages to the properties
                    ListofShells.Add(New ShellList With {.Parameter = "No approximation Required for Ideal Section"})
                    ' In this branch the selected collection has still been analyzed and drawn,
                    ' but the table ignores its results. The angle and centroid are shown as 0,
                    ' and every ratio is x/x, which formats as "1.0".
                    ListofShells.Add(New ShellList With {.Parameter = "Ideal Properties used for this elevation:"})
                    ListofShells.Add(New ShellList With {.Parameter = "Angle of Principal Axis relative to Z ", .Value = Unit.Angular.Degrees.Places2.SendStrToForm(0)})
                    ListofShells.Add(New ShellList With {.Parameter = "X Distance to Centroid", .Value = Unit.Length.In_mm.SendStrToForm(0)})
                    ListofShells.Add(New ShellList With {.Parameter = "Z Distance to Centroid", .Value = Unit.Length.In_mm.SendStrToForm(0)})
                    ListofShells.Add(New ShellList With {.Parameter = "Area ", .Value = Unit.Area.In_Cm.SendStrToForm(IdealArea), .Format = Format(IdealArea / IdealArea, "0.0##")})
                    ListofShells.Add(New ShellList With {.Parameter = "Ix:   Mom of Inertia (X axis)", .Value = Unit.MomOfInertia.In_Cm.SendStrToForm(IdealIx), .Format = Format(IdealIx / IdealIx, "0.0##")})
                    ListofShells.Add(New ShellList With {.Parameter = "Iz:   Mom of Inertia (Z axis)", .Value = Unit.MomOfInertia.In_Cm.SendStrToForm(IdealIx), .Format = Format(IdealIx / IdealIx, "0.0##")})
                    ListofShells.Add(New ShellList With {.Parameter = "Imin: Mom of Inertia (Principal Min)", .Value = Unit.MomOfInertia.In_Cm.SendStrToForm(IdealIx), .Format = Format(IdealIx / IdealIx, "0.0##")})
                    ListofShells.Add(New ShellList With {.Parameter = "Imax: Mom of Inertia (Principal Max)", .Value = Unit.MomOfInertia.In_Cm.SendStrToForm(IdealIx), .Format = Format(IdealIx / IdealIx, "0.0##")})
                    ListofShells.Add(New ShellList With {.Parameter = "Sx:   Sec Modulus (X axis)", .Value = Unit.Volume.In_Cm.SendStrToForm(IdealSx), .Format = Format(IdealSx / IdealSx, "0.0##")})
                    ListofShells.Add(New ShellList With {.Parameter = "Sz:   Sec Modulus (Z axis)", .Value = Unit.Volume.In_Cm.SendStrToForm(IdealSx), .Format = Format(IdealSx / IdealSx, "0.0##")})
                    ListofShells.Add(New ShellList With {.Parameter = "Smin: Sec Modulus (Principal Min)", .Value = Unit.Volume.In_Cm.SendStrToForm(IdealSx), .Format = Format(IdealSx / IdealSx, "0.0##")})
                    ListofShells.Add(New ShellList With {.Parameter = "Smax: Sec Modulus (Principal Max)", .Value = Unit.Volume.In_Cm.SendStrToForm(IdealSx), .Format = Format(IdealSx / IdealSx, "0.0##")})
                    ListofShells.Add(New ShellList With {.Parameter = "rx:   Rad of Gyration (X axis)", .Value = Unit.Length.In_mm.SendStrToForm(IdealRx), .Format = Format(IdealRx / IdealRx, "0.0##")})
                    ListofShells.Add(New ShellList With {.Parameter = "rz:   Rad of Gyration (Z axis)", .Value = Unit.Length.In_mm.SendStrToForm(IdealRx), .Format = Format(IdealRx / IdealRx, "0.0##")})
                    ListofShells.Add(New ShellList With {.Parameter = "rmin: Rad of Gyration (Min)", .Value = Unit.Length.In_mm.SendStrToForm(IdealRx), .Format = Format(IdealRx / IdealRx, "0.0##")})
                    ListofShells.Add(New ShellList With {.Parameter = "Ideal Cylinder Only Properties"})
                    ListofShells.Add(New ShellList With {.Parameter = "Outer Diameter ", .Value = Unit.Length.In_mm.SendStrToForm(DimOD)})
                    ListofShells.Add(New ShellList With {.Parameter = "Thickness ", .Value = Unit.Length.In_mm.SendStrToForm(DimThk)})
                    ListofShells.Add(New ShellList With {.Parameter = "Area ", .Value = Unit.Area.In_Cm.SendStrToForm(IdealArea)})
                    ListofShells.Add(New ShellList With {.Parameter = "Moment of Inertia ", .Value = Unit.MomOfInertia.In_Cm.SendStrToForm(IdealIx)})
                    ListofShells.Add(New ShellList With {.Parameter = "Section Modulus ", .Value = Unit.Volume.In_Cm.SendStrToForm(IdealSx)})
                    ListofShells.Add(New ShellList With {.Parameter = "Radius of Gyration ", .Value = Unit.Length.In_mm.SendStrToForm(IdealRx)})

                End If

                'Update the list
                If Not GridMain Is Nothing Then
                    'Clear anything out
                    GridMain.RowDefinitions.Clear()
                    ' Both the row definitions and the children must be cleared. Otherwise text
                    ' blocks from the previous refresh would stay under the new ones.
                    GridMain.Children.Clear()

                    'Add a rows to the grid
                    Dim RowMain As New System.Windows.Controls.RowDefinition
                    ' Row 0 holds the column headers.
                    GridMain.RowDefinitions.Add(RowMain)

                    'Add the header
                    AddTextBlock("Parameter", 0, 0, Brushes.DarkGray)
                    AddTextBlock("Value", 0, 1, Brushes.DarkGray)
                    ' vbCrLf splits this header onto two lines.
                    AddTextBlock($"Actual/{vbCrLf}Ideal", 0, 2, Brushes.DarkGray)

                    'Loop Through the rows
                    For Each _List As ShellList In ListofShells
                        ' RowNum is read before the new row is added, so the first data row is 1
                        ' and the header keeps row 0.
                        Dim RowNum As Integer = GridMain.RowDefinitions.Count
                        Dim RowRowMain As New System.Windows.Controls.RowDefinition
                        GridMain.RowDefinitions.Add(RowRowMain)

                        'Get the background color
                        Dim BkColor As SolidColorBrush = If(IsBlank(_List.Value) AndAlso IsBlank(_List.Format), Brushes.Silver, Brushes.White)

                        'Add the parameters
                        AddTextBlock(_List.Parameter, RowNum, 0, BkColor)
                        AddTextBlock(_List.Value, RowNum, 1, BkColor)
                        ' A blank Format leaves the ratio cell empty, as for the ideal-only rows
                        ' at the end of the list.
                        AddTextBlock(_List.Format, RowNum, 2, BkColor)

                    Next

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Every grid cell goes through this helper, which targets GridMain with a font size of 10.
    ''' </summary>
    Private Sub AddTextBlock(ByVal text As String, ByVal RowIndex As Integer, ByVal ColIndex As Integer, ByVal BackgroundColor As Media.Brush)

        'Create the text block and add it
        AddTextBlockToCell(Me.GridMain, text, RowIndex, ColIndex, True, BackgroundColor, 10)

    End Sub

#End Region

    'Worksheet Events
#Region "Worksheet Events"

    ''' <summary>
    ''' Handles both Checked and Unchecked, so switching the option either way redraws the section
    ''' and rebuilds the table.
    ''' </summary>
    Private Sub RdCorroded_CheckedChanged(sender As Object, e As EventArgs) Handles RdCorroded.Checked, RdCorroded.Unchecked
        'Update Values
        Update_VP()

    End Sub

    Private Sub BtnPrintForm_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles BtnPrintForm.Click
        ' Prints the window together with the viewport and the picture box.
        PrintEyeshotForm(Window1, Eyeshot2D.VPDesign, PictureBox1, Eyeshot2D)
    End Sub

    ''' <summary>
    ''' Builds an HTML table from ListofShells using the same heading test as the grid. It is put on
    ''' the clipboard under the plain "Text" format, so a paste receives the markup as text.
    ''' </summary>
    Private Sub CopyTable_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles CopyTable.Click

        'Get the text
        Dim build As New StringBuilder
        ' The border style is set only on the table element.
        build.Append("<HTML><Body><Table style=""border-collapse:collapse; border:1px solid #000;"">")
        build.Append("<tr style=""background-color:#DDD;"">")
        build.Append("<th>Parameter</th>")
        build.Append("<th>Value</th>")
        build.Append("<th>Actual / Ideal</th>")
        build.Append("</tr>")

        'Loop through each row
        For i As Integer = 0 To ListofShells.Count - 1
            Dim _row As ShellList = ListofShells(i)
            build.Append("<tr>")
            ' A row with a Value or a Format becomes three cells. A row with neither becomes one
            ' shaded cell spanning all three columns.
            If Not IsBlank(_row.Value) OrElse Not IsBlank(_row.Format) Then
                build.Append($"<td>{_row.Parameter}</td>")
                build.Append($"<td>{_row.Value}</td>")
                build.Append($"<td>{_row.Format}</td>")
            Else
                build.Append($"<td colspan=""3"" style=""background-color:#EEE;"">{_row.Parameter}</td>")
            End If
            build.Append("</tr>")
        Next

        'End the table
        build.Append("</Table></Body></HTML>")

        'Copy Result
        Clipboard.SetData("Text", build.ToString)

    End Sub

    ''' <summary>
    ''' Lays the table out from cell B1 down. The title goes in B1, the headers in B3:D3 and the
    ''' rows from row 4. The sheet is named from the elevation text, and Excel limits sheet names to
    ''' 31 characters and bars characters such as / and :. The workbook is saved to
    ''' StackShellProperties.xlsx under the current directory, then saved again into a stream placed
    ''' on the clipboard.
    ''' </summary>
    Private Sub ExportTable_Click(sender As Object, e As System.Windows.RoutedEventArgs)

        'Create the workbooks
        Dim workbook = New XLWorkbook

        'Get the worksheet
        Dim workSheet As IXLWorksheet = workbook.Worksheets.Add($"Elevation {BtnElev.Content}")

        'Setup the column and row headers
        GetCellHeader(workSheet, 2, 3, "Parameter")
        GetCellHeader(workSheet, 3, 3, "Value")
        GetCellHeader(workSheet, 4, 3, "Actual/Ideal")

        'Cycle through each row
        For i As Integer = 0 To ListofShells.Count - 1
            Dim _row As ShellList = ListofShells(i)
            If Not IsBlank(_row.Value) OrElse Not IsBlank(_row.Format) Then
                ' List index i goes to sheet row i+4, so the first list entry sits just below the
                ' header row 3.
                GetCell(workSheet, 2, i + 4, _row.Parameter)
                GetCell(workSheet, 3, i + 4, _row.Value)
                GetCell(workSheet, 4, i + 4, _row.Format)
            Else
                ' Heading rows are merged across columns B to D and filled silver by GetCell.
                GetCell(workSheet, 2, i + 4, _row.Parameter, 3)
            End If
        Next

        'Adjust the column sizes to fit contents
        For j As Integer = 2 To 4

            'Wrap in try catch
            Try
                'Get the column
                workSheet.Column(j).AdjustToContents()
            Catch ex As Exception

            End Try

        Next

        'Adjust the row sizes to fit contents
        For i As Integer = 3 To 3 + ListofShells.Count
            'Wrap in try catch
            Try
                'Get the column
                workSheet.Row(i).AdjustToContents()
            Catch ex As Exception

            End Try
        Next

        'Create title
        workSheet.Cell(CellName(2, 1)).Value = $"Stack Shell Properties for Elevation {BtnElev.Content}"
        ' Only B1 is bolded. The header cells are bolded through ExcelFormat.
        workSheet.Cell(CellName(2, 1)).Style.Font.Bold = True

        'Only proceed to export if there are worksheets
        If workbook.Worksheets.Count > 0 Then

            'Export the data
            Dim firstCell = workSheet.FirstCellUsed()
            Dim lastCell = workSheet.LastCellUsed()
            Dim cells = workSheet.Range(firstCell.Address, lastCell.Address)

            'save file
            Using stream As Stream = New MemoryStream()

                'SaveAs File
                workbook.SaveAs("StackShellProperties.xlsx")

                'Copy Result
                workbook.SaveAs(stream)
                ' The workbook stream is stored under the clipboard's Xaml data format.
                Clipboard.SetData(DataFormats.Xaml, stream)

            End Using

        End If
        ' Releases the workbook after both saves.
        workbook.Dispose()

    End Sub

    ''' <summary>
    ''' Header cell: thin border on all four sides, light-gray fill, text centered and top-aligned.
    ''' Its text is always bolded through ExcelFormat.
    ''' </summary>
    Private Function GetCellHeader(ByVal workSheet As IXLWorksheet, ByVal Column As Integer, ByVal Row As Integer, ByVal text As String) As IXLCell

        'Create the cell
        Dim cell As IXLCell = workSheet.Cell(CellName(Column, Row))

        'Setup the border
        cell.Style.Border.TopBorder = XLBorderStyleValues.Thin
        cell.Style.Border.RightBorder = XLBorderStyleValues.Thin
        cell.Style.Border.BottomBorder = XLBorderStyleValues.Thin
        cell.Style.Border.LeftBorder = XLBorderStyleValues.Thin

        'Set the default cell color
        cell.Style.Fill.BackgroundColor = XLColor.LightGray

        'Setup the alignment
        cell.Style.Alignment.Vertical = XLAlignmentVerticalValues.Top
        cell.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center

        'Deal with the format
        Call ExcelFormat(cell, text, True)

        'Return the cell
        Return cell

    End Function

    ''' <summary>
    ''' Same styling as GetCellHeader but with a white fill. When columnSpan is more than 1, the
    ''' cells from Column to Column+columnSpan−1 on the row are merged. For example, column 2, row 5
    ''' and span 3 merge B5:D5.
    ''' </summary>
    Private Function GetCell(ByVal workSheet As IXLWorksheet, ByVal Column As Integer, ByVal Row As Integer, ByVal text As String, Optional ByVal columnSpan As Integer = 1) As IXLCell

        'Create the cell
        Dim cell As IXLCell = workSheet.Cell(CellName(Column, Row))

        'Setup the border
        cell.Style.Border.TopBorder = XLBorderStyleValues.Thin
        cell.Style.Border.RightBorder = XLBorderStyleValues.Thin
        cell.Style.Border.BottomBorder = XLBorderStyleValues.Thin
        cell.Style.Border.LeftBorder = XLBorderStyleValues.Thin

        'Set the default cell color
        cell.Style.Fill.BackgroundColor = XLColor.White

        'Setup the alignment
        cell.Style.Alignment.Vertical = XLAlignmentVerticalValues.Top
        cell.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center

        'Define the filligree
        If columnSpan > 1 Then

            'merge adjacent cells if necessary 
            workSheet.Range($"{CellName(Column, Row)}:{CellName(Column + columnSpan - 1, Row)}").Row(1).Merge()

            ' The silver fill is applied to the starting cell, which is the one whose style the
            ' merged range shows.
            cell.Style.Fill.BackgroundColor = XLColor.Silver

        End If

        'Deal with the format
        Call ExcelFormat(cell, text)

        'Return the cell
        Return cell

    End Function

    ''' <summary>
    ''' Writes text into a cell and turns sub and sup tags into rich-text subscript and superscript.
    ''' Regex.Split keeps the captured groups, so "I&lt;sub&gt;x&lt;/sub&gt; m" splits into "I",
    ''' "&lt;sub&gt;", "x", "&lt;/sub&gt;", " m". The cell gets the stripped text. Each tagged piece
    ''' is then formatted at its offset in that text, which assumes the stripped text is the
    ''' untagged pieces joined in order.
    ''' </summary>
    Private Sub ExcelFormat(ByVal cell As IXLCell, ByVal text As String, Optional ByVal bold As Boolean = False)

        'Foramt Text
        If Not IsBlank(text) Then

            'Define the format to look for
            Dim pattern As String = "(<sub>|<sup>)([^<]+)(</sub>|</sup>)"

            'Setup the regex 
            Dim regex As System.Text.RegularExpressions.Regex = New System.Text.RegularExpressions.Regex(pattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)

            'Split the string
            Dim commatch As String() = regex.Split(text)

            'Analyze if anythign was split
            If commatch.Count > 1 Then

                'Set the cell value
                cell.Value = StripHTML(text)
                ' Character offset into the stripped cell text, advanced past each piece that has
                ' been handled.
                Dim mypos As Integer = 0

                'Cycle through each item in the array
                For i = 0 To commatch.Count - 1

                    'Get the sub string text
                    Dim _text = commatch(i)

                    'Analyze if is a superscript
                    If _text.StartsWith("<sup>", StringComparison.CurrentCultureIgnoreCase) Then

                        'Get the text
                        Dim _character As String = commatch(i + 1)

                        'Skip the next entry since this is what we are formatting now
                        cell.GetRichText.Substring(mypos, _character.Length).SetVerticalAlignment(XLFontVerticalTextAlignmentValues.Superscript)

                        'Skip two additional entries
                        mypos += _character.Length
                        ' Together with the loop's own step, this skips the tagged text and its
                        ' closing tag. In the example, i goes from 1 to 4, landing on " m" with
                        ' mypos at 2.
                        i += 2

                    ElseIf _text.StartsWith("<sub>", StringComparison.CurrentCultureIgnoreCase) Then

                        'Get the text
                        Dim _character As String = commatch(i + 1)

                        'Skip the next entry since this is what we are formatting now
                        cell.GetRichText.Substring(mypos, _character.Length).SetVerticalAlignment(XLFontVerticalTextAlignmentValues.Subscript)

                        'Skip two additional entries
                        mypos += _character.Length
                        ' Same skip for subscripts. Text that contains another tag inside one of
                        ' these tags does not match the pattern, and is left as plain characters.
                        i += 2

                    Else

                        'Move this position ahead
                        mypos += _text.Length

                    End If


                Next
            Else

                'Set the text
                cell.Value = text

            End If

            'bold all text
            If bold Then cell.GetRichText.Bold = True

        End If

    End Sub

    ''' <summary>
    ''' Converts a 1-based column and row into a reference such as (2, 3) → "B3".
    ''' </summary>
    Private Function CellName(ByVal columnNumber As Integer, ByVal rowNumber As Integer) As String

        Return $"{GetExcelColumnName(columnNumber)}{rowNumber}"

    End Function

    ''' <summary>
    ''' Builds the column letters in base 26 without a zero digit, so 1 is "A", 26 is "Z" and 27 is
    ''' "AA". A value of zero or less gives an empty string.
    ''' </summary>
    Private Function GetExcelColumnName(ByVal columnNumber As Integer) As String
        Dim columnName As String = ""

        While columnNumber > 0
            ' The 1 is subtracted first so that 26 gives a remainder of 25, which is "Z", rather
            ' than 0.
            Dim modulo As Integer = (columnNumber - 1) Mod 26
            ' 65 is the character code of "A", and each new letter is put in front of the ones
            ' already built.
            columnName = Convert.ToChar(65 + modulo) & columnName
            ' columnNumber − modulo is always one more than a multiple k of 26, so the division
            ' gives k + 1/26 and CInt rounds it down to k. For example, 28 gives "B" with 27/26 →
            ' 1, then "A", so the result is "AB".
            columnNumber = CInt((columnNumber - modulo) / 26)
        End While

        Return columnName
    End Function

#End Region

End Class
