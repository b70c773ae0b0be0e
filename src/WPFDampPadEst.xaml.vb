' Dialog that estimates the cost of damping pad segments cut from sheets, draws the layout and can
' export the inputs to an Excel workbook. LaunchForm stores the pad and riser objects and shows
' the window modally. On load the form fills its fields, then runs Regen, the nesting estimate and
' Regen again. After that, Regen pushes the field values into the pad, redraws and reprices. The
' IsLoading flag blocks Regen and Get_Vals until loading has finished. Optimize and Excel export
' both read the values already held in the pad and in the form's text boxes.
Imports System.IO
Imports System.Windows
Imports ClosedXML.Excel
Imports ValretroLibraryVB
Imports Microsoft.Win32
Partial Public Class WPFDampPadEst
    ''' <summary>
    ''' Stored as a fraction. Pricing resets it from TxtMargin on every run, so 45 typed in the box
    ''' becomes 0.45.
    ''' </summary>
    Private Property ProfitMargin As Double
    ''' <summary>
    ''' True from construction until the end of the field setup in the Loaded handler. While it is
    ''' true, Regen and Get_Vals return at once, so control events raised while the fields are being
    ''' filled do not push half-set values into DP.
    ''' </summary>
    Private Property IsLoading As Boolean
    Private Property DP As New ClsDampPadValretro
    ''' <summary>
    ''' Spacing passed to Draw_All when the sheets are laid out.
    ''' </summary>
    Private Property Sheet_Gap As Double = 2
    Private Riser As ClsRiser

    Public Sub New()
        IsLoading = True
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        ProfitMargin = 0.45
    End Sub

    ''' <summary>
    ''' The form works on the passed pad and the caller gets DP back through ByRef once the modal
    ''' dialog closes. Values taken in by Get_Vals, including the OK click, are therefore visible to
    ''' the caller.
    ''' </summary>
    Public Sub LaunchForm(ByRef _DampPadValretro As ClsDampPadValretro, _Riser As ClsRiser)
        IsLoading = True
        DP = _DampPadValretro
        Riser = _Riser
        Me.ShowDialog()
        _DampPadValretro = DP
    End Sub

    Private Sub FrmDampPadEst_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Loaded
        'Set up Default Orientation
        RdHorizontal.IsChecked = True

        ' The warning is shown only when the maximum shear is not zero within a tolerance of
        ' 0.0001.
        If DP.BP.Max_Shear.IsZero(0.0001) Then 'No shear so don't show warning
            LblWarn.Visibility = Visibility.Hidden
        Else
            LblWarn.Visibility = Visibility.Visible
        End If

        'Set up Number of Segments Combo box
        Dim Num_Holes As Double = DP.BP.Nbolt.Value
        ' Only divisors of the hole count are offered. For 12 holes, i runs from 2 to 6 and 5 is
        ' skipped because 12/5 = 2.4, which leaves 2, 3, 4 and 6. The 0.01 tolerance absorbs
        ' floating-point noise in the division.
        For i As Double = 2 To Num_Holes / 2 'Max Number of Segments is 1/2 number of Holes
            'Eliminate fractional divisions
            If Not (Num_Holes / i).IsEqual(Int(Num_Holes / i), 0.01) Then Continue For
            CmbNumSeg.Items.Add(i)
        Next
        'Set the default # of segments per sheet to select all holes in one side of 1 sheet.
        CmbNumSeg.Text = (Num_Holes / 2).ToString

        'Set the Initial Display Variables
        TxtLength.Text = DP.Len.ToString
        TxtWidth.Text = DP.Width.ToString
        TxtGap.Text = DP.Gap.ToString
        TxtCutBack.Text = DP.CutBack.ToString
        ' Shows the starting margin of 0.45 as "0.45".
        TxtMargin.Text = Format(ProfitMargin, "0.00")

        'Regenerate Layout, Drawing and Pricing after Setting Initial Variables
        IsLoading = False
        ' The first Regen copies the fields into DP so Estimate_Nesting works on current sizes.
        ' The second Regen then uses the sheet counts from the nesting to fill TxtNumShts and the
        ' prices.
        Regen()

        'Estimate Nesting of Pads on Sheets and Find # of Sheets and Cutting Length
        DP.Estimate_Nesting()

        'Set # of Sheets  - Hor/Ver
        Regen()
    End Sub

    ''' <summary>
    ''' Takes in the field values before closing so that LaunchForm returns them in DP.
    ''' </summary>
    Private Sub BtnOK_Click(sender As Object, e As System.EventArgs) Handles BtnOK.Click
        Get_Vals()
        Me.Close()
    End Sub

    Private Sub BtnRebuild_Click(sender As Object, e As System.EventArgs) Handles BtnRebuild.Click
        Regen()
    End Sub

    ''' <summary>
    ''' Every edit or selection change on the form's inputs runs this. Get_Vals must run first
    ''' because Draw_All and Pricing read from DP and TxtNumShts.
    ''' </summary>
    Private Sub Regen() Handles CmbNumSeg.SelectionChanged, TxtGap.LostFocus, TxtCutBack.LostFocus, TxtLength.LostFocus, TxtWidth.LostFocus, RdHorizontal.Checked, RdHorizontal.Unchecked, RdVertical.Checked, RdVertical.Unchecked, TxtNumShts.LostFocus, TxtMargin.LostFocus
        If IsLoading Then Exit Sub
        Get_Vals()
        'Draw All
        DP.Draw_All(Eyeshot2D.VPDesign, DP, Sheet_Gap, RdHorizontal)
        'Perform Pricing
        Pricing()
    End Sub

    Private Sub Pricing()
        'Pricing for 20'D x 8'L Sheet - 4160
        'Pricing for Fabrication
        Dim FabCost As Double = (((DP.BP.Nbolt.Value * 10) + (DP.Num_Segs_Tot * 80) + 100) * 1.1)
        ' Val reads the sheet count written by Get_Vals, so a count of 1.375 sheets is priced as a
        ' fraction of a sheet.
        Dim MatlCost As Double = Val(TxtNumShts.Text) * 4160

        ProfitMargin = Val(TxtMargin.Text)
        ' A value above 1 is treated as a percentage, so 45 and 0.45 give the same margin. Exactly
        ' 1 stays 1 and makes the divisor below zero.
        If ProfitMargin > 1 Then ProfitMargin /= 100
        ' The margin is taken on price, not on cost. A cost of 1000 at 0.45 gives a price of 1000
        ' / 0.55 ≈ 1818 and a profit of about 818.
        Dim _price As Double = (FabCost + MatlCost) / (1 - ProfitMargin)
        Dim _profit As Double = _price - (FabCost + MatlCost)

        ' The format rounds to whole dollars with no thousands separator. This lets Optimize strip
        ' the "$" and read the total back with Val.
        TxtPrice.Text = Format(_price, "$####0")
        TxtCostFab.Text = Format(FabCost, "$####0")
        TxtCostTot.Text = Format((FabCost + MatlCost), "$####0")
        TxtCostMatl.Text = Format(MatlCost, "$####0")
        TxtProfit.Text = Format(_profit, "$####0")
    End Sub

    Private Sub Get_Vals()
        ' Returns without changes while loading or when no segment count is selected, so DP keeps
        ' its earlier values.
        If IsLoading Or CmbNumSeg.SelectedItem Is Nothing Then Exit Sub
        DP.Num_Segs_Tot = CInt(CmbNumSeg.SelectedItem)
        DP.Len = Val(TxtLength.Text)
        DP.Width = Val(TxtWidth.Text)
        DP.Gap = Val(TxtGap.Text)
        ' The sheet count is rounded up to the next eighth of a sheet. For example, 1.3 gives
        ' Ceiling(10.4) = 11, and 11 / 8 = 1.375.
        DP.CutBack = Val(TxtCutBack.Text)
        'Set up number of Sheets
        If RdHorizontal.IsChecked Then
            'Horizontal Mode
            TxtNumShts.Text = (Math.Ceiling(DP.Num_Sheets_Hor * 8) / 8).ToString
        Else
            'Vertical Mode
            TxtNumShts.Text = (Math.Ceiling(DP.Num_Sheets_Ver * 8) / 8).ToString
        End If
    End Sub

    Private Sub BtnExcel_Click(sender As Object, e As System.EventArgs) Handles BtnExcel.Click
        Dim workbook As XLWorkbook = Nothing
        Try
            ' Returns without exporting until the form has finished loading.
            If Me.IsLoading Then Exit Sub

            Dim _excel As String
            'Copy Excel Template to local Calculation Folder under same folder where the Current File is Saved
            Dim CalcFolder As String = $"{Path.GetDirectoryName(FileMgmt.CurrentFileName)}\Calculations"
            ' Only Yes copies the template into a Calculations folder beside the current file. Any
            ' other answer goes to the file picker.
            Dim Result As MessageBoxResult = ValretroBox.Show($"Do you want to copy a new Damping Pad spreadsheet to the Calculations folder under the same folder where this file is saved: {CalcFolder}, and use that for export?", $"Copy new Spreadsheet?", MessageBoxButton.YesNo, MessageBoxImage.None, MessageBoxResult.None, "Yes", "No", "Cancel")
            If Result = MessageBoxResult.Yes Then
                ' CreateDirectory does nothing if the folder already exists, so repeated exports
                ' do not fail here.
                Directory.CreateDirectory(CalcFolder)
                _excel = Path.Combine(CalcFolder, $"Damp_Pad.xlsm")
                FileCopy("\\fileserver.example\Templates\Damper\Pad\Damp_Pad.xlsm", _excel)
            Else
                'Select Excel Spreadsheet
                Dim dlg As New OpenFileDialog With {
                    .DefaultExt = "xlsm",
                    .FileName = "",
                    .Filter = "Excel Workbook|*.xlsm",
                    .FilterIndex = 1
                }
                dlg.ShowDialog()
                _excel = dlg.FileName
                ' A cancelled picker leaves the file name empty, and the export returns without
                ' opening a workbook.
                If _excel = "" Or _excel = "*" Then Exit Sub
            End If

            ' The workbook must contain the "Damping Pad", "Estimating" and "Damp Pad Quote"
            ' sheets and the named ranges used below. A missing one throws, and the Catch block
            ' reports it without saving.
            workbook = New XLWorkbook(_excel)
            Dim supportws As IXLWorksheet = workbook.Worksheet("Damping Pad")
            supportws.Range("Pad_OD").Value = Me.DP.BP.OD.Inches.Value
            supportws.Range("Pad_ID").Value = Me.DP.BP.ID.Inches.Value
            supportws.Range("Pad_BCD").Value = Me.DP.BP.Dbc.Inches.Value
            supportws.Range("Pad_Num_Bolt").Value = Me.DP.BP.Nbolt.Value
            supportws.Range("Pad_Hole_Dia").Value = Me.DP.BP.Dbh.Inches.Value
            supportws.Range("Washer_Width").Value = Me.DP.BP.Pw
            supportws.Range("Washer_Length").Value = Me.DP.BP.Pl
            supportws.Range("Washer_Thk").Value = Me.DP.BP.Pt
            supportws.Range("Washer_Hole_Dia").Value = Me.DP.BP.Pdh
            supportws.Range("Sheet_Thk").Value = Me.Riser.DampPad.Pad_Thk
            supportws.Range("Damp_Wash_Thk").Value = Me.Riser.DampPad.Wash_Thk
            supportws.Range("Cutback").Value = Me.DP.CutBack
            supportws.Range("Dbolt").Value = Me.DP.BP.Dbolt.Inches.Value
            supportws.Range("StackHt").Value = Me.Riser.Ht
            supportws.Range("BaseOD").Value = Me.Riser.Dims.FindOD(0, 0).Inches.Value


            'Gather Forcing Function Displacement and Load Calcs
            supportws.Range("NF").Value = GlobalBribeLor.StackSys.DynMode_Vortex.Frequency
            supportws.Range("Shear").Value = Me.DP.BP.Max_Shear
            supportws.Range("Tension").Value = Me.DP.BP.Max_Tension
            supportws.Range("Comp_Stress").Value = Me.DP.BP.Max_Comp_Stress

            'Write Esimating Parameters
            Dim estimatews As IXLWorksheet = workbook.Worksheet("Estimating")
            estimatews.Range("Pad_Num_Seg").Value = Me.DP.Num_Segs_Tot
            estimatews.Range("Sheet_Width").Value = Me.DP.Width
            estimatews.Range("Sheet_Length").Value = Me.DP.Len
            estimatews.Range("Max_Gap").Value = Me.DP.Gap
            estimatews.Range("Margin").Value = Me.ProfitMargin
            estimatews.Range("NumSheets").Value = Val(TxtNumShts.Text)

            'Save Quote Info
            Dim quotews As IXLWorksheet = workbook.Worksheet("Damp Pad Quote")
            ' The quote dialog runs before the quote fields are written, so any edits made there
            ' go into the workbook.
            WPFUserInput.Edit(GlobalBribeLor.StackSys.Quote, "Quote Information", "Parameters", "Description", "Value", "Units", False, True, True, False, 10, True, Nothing)
            quotews.Range("QuoteNo").Value = GlobalBribeLor.StackSys.Quote.QuoteNo
            quotews.Range("QuoteBy").Value = GlobalBribeLor.StackSys.Quote.QuoteBy
            quotews.Range("Client").Value = GlobalBribeLor.StackSys.Quote.Client
            quotews.Range("Project").Value = GlobalBribeLor.StackSys.Quote.Project

            'Save Workbook
            workbook.Save()
        Catch ex As Exception
            ' Any failure while copying, opening, writing or saving is reported here. The Finally
            ' block still runs afterwards.
            WPFError.ShowMessage(ex)
        Finally
            ' The workbook is disposed whether or not saving succeeded. The forced collection then
            ' runs finalizers left from the workbook.
            workbook?.Dispose()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try
    End Sub

    ''' <summary>
    ''' Tries every segment count offered in the combo box with both horizontal and vertical plans,
    ''' and keeps the cheapest.
    ''' </summary>
    Private Sub BtnOptimize_Click(sender As Object, e As System.EventArgs) Handles BtnOptimize.Click
        'Create List of Values for Optimization
        Dim NumSeg_List As New List(Of Object)
        Dim Cost_List As New List(Of Object)
        Dim Plan_List As New List(Of Object)
        ' This large starting value means the first result tried always becomes the minimum.
        Dim Minimum_Price As Double = 9.9E+100
        Dim Min_NumSeg As Double
        Dim Min_Plan As Integer

        'Analyze each Param, get cost, compare against current min
        For i = 0 To CmbNumSeg.Items.Count - 1
            Dim NumSeg As Integer = CmbNumSeg.Items(i)
            CmbNumSeg.Text = NumSeg.ToString
            ' Index 0 is the horizontal plan and index 1 is the vertical plan, matching how
            ' Min_Plan is restored after the loop.
            For j = 0 To 1
                'Select Radio Button for Plan
                If j = 0 Then
                    RdHorizontal.IsChecked = True
                Else
                    RdVertical.IsChecked = True
                End If

                Regen()

                'Retrieve Price
                Dim _price As Double = Val(TxtCostTot.Text.Replace("$", ""))

                NumSeg_List.Add(NumSeg)
                Cost_List.Add(_price)
                Plan_List.Add(j)

                'If current price < Minimum_Price Then set Minimum_Price = _price
                If _price < Minimum_Price Then
                    Minimum_Price = _price
                    Min_NumSeg = NumSeg
                    Min_Plan = j
                End If
            Next
        Next

        ' Restores the winning combination and runs Regen again so the drawing and the prices
        ' match it.
        CmbNumSeg.Text = Min_NumSeg.ToString
        If Min_Plan = 0 Then
            RdHorizontal.IsChecked = True
        Else
            RdVertical.IsChecked = True
        End If

        Regen()

    End Sub
End Class
