' Builds five digit strings that describe the current riser model, the design codes chosen in
' GlobalBribeLor.StackSys, the damping settings, which optional parts are present, and the units,
' license and machine, then hands them to SecurityLibrary.PostClosingDataToSolo. CounterPostData
' is the only public entry. It resolves the riser and calls Counter1 to Counter5, in that order,
' as the arguments of a single post. Counter2 and Counter3 read the global StackSys directly,
' while the others read the riser that is passed in. A setting that is not recognized is encoded
' as a fixed fallback digit rather than raising an error.
Imports ValretroLibraryVB
Public Class ClsCountPostData
    ''' <summary>
    ''' Builds the riser shape code as guy flag, support count and height. For example, a guyed
    ''' riser with 3 supports and Ht 45.6 gives "2" &amp; "03" &amp; "046" = "203046", because
    ''' Convert.ToInt16 rounds 45.6 to 46. Any height of 999 or more is capped at "999".
    ''' </summary>
    Private Function Counter1(Riser As ClsRiser) As String
        ' 1st digit: Self or Guyed.=1(self), =2 (guyed)
        Dim Col1 = If(Riser.IsGuyed, "2", "1")

        ' 2nd et 3rd digit: Number of Supports.=00
        Dim Col2 = If(Riser.Supports.Count <= 0, "00", String.Format("{0:D2}", Riser.Supports.Count))

        ' 4th 5th et 6ème digit: Riser Height
        Dim Col3 = If(Riser.Ht >= 999, "999", String.Format("{0:D3}", Convert.ToInt16(Riser.Ht)))

        Return Col1 & Col2 & Col3
    End Function

    ''' <summary>
    ''' Joins six design-code selections into digit fields of widths 2, 1, 2, 2, 1 and 1. For
    ''' example, choosing every Euro option gives "90" &amp; "6" &amp; "80" &amp; "70" &amp; "6"
    ''' &amp; "9" = "906807069".
    ''' </summary>
    Private Function Counter2() As String
        '--------------------------------------------------------------
        ' COUNTER TYPE 2: Geometry and Wind
        '--------------------------------------------------------------
        Dim Col1 As String
        Dim Col2 As String
        Dim Col3 As String
        Dim Col4 As String
        Dim Col5 As String
        Dim Col6 As String

        ' COMPUTE Geometry code value
        Select Case GlobalBribeLor.StackSys.Codes.Code_Standard
            ' Geometry standards map to distinct two-digit codes, so each one can be read back
            ' from the string. Any other value becomes "00".
            Case "Code_Std_STS16" : Col1 = "10"
            Case "Code_Std_CICIND10" : Col1 = "20"
            Case "Code_Std_CICIND99" : Col1 = "30"
            Case "Code_Std_Indian" : Col1 = "40"
            Case "Code_Std_BSCP3" : Col1 = "50"
            Case "Code_Std_BS6399" : Col1 = "60"
            Case "Code_Std_NBCC10" : Col1 = "70"
            Case "Code_Std_NBCC15" : Col1 = "80"
            Case "Code_Std_EuroCode" : Col1 = "90"
            Case "Code_Std_ISO13705" : Col1 = "11"
            Case "Code_Std_CFE2008" : Col1 = "12"
            Case "Code_Std_Brazilian" : Col1 = "13"
            Case "Code_Std_Custom" : Col1 = "22"
            Case Else : Col1 = "00"
        End Select

        ' COMPUTE Stress code value
        Select Case GlobalBribeLor.StackSys.Codes.Code_Stress
            ' The stress code takes a single digit, and any other value becomes "0".
            Case "AISC36016" : Col2 = "1"
            Case "ISO13705" : Col2 = "2"
            Case "STS16" : Col2 = "3"
            Case "BS4076" : Col2 = "4"
            Case "CICIND99" : Col2 = "5"
            Case "EURO" : Col2 = "6"
            Case "CICIND10" : Col2 = "7"
            Case "INDIAN" : Col2 = "8"
            Case Else : Col2 = "0"
        End Select

        ' COMPUTE Wind code value
        Select Case GlobalBribeLor.StackSys.Codes.Code_Wind
            ' Wind codes are two digits and are all distinct, with "00" for anything that is not
            ' listed.
            Case "Code_Wind_ASCE705" : Col3 = "10"
            Case "Code_Wind_ASCE710" : Col3 = "20"
            Case "Code_Wind_ASCE716" : Col3 = "30"
            Case "Code_Wind_BS6399" : Col3 = "40"
            Case "Code_Wind_BSCP3" : Col3 = "50"
            Case "Code_Wind_CICIND99" : Col3 = "60"
            Case "Code_Wind_CICIND10" : Col3 = "70"
            Case "Code_Wind_EURO" : Col3 = "80"
            Case "Code_Wind_Indian" : Col3 = "90"
            Case "Code_Wind_NBCC10" : Col3 = "11"
            Case "Code_Wind_NBCC15" : Col3 = "22"
            Case "Code_Wind_UBC97" : Col3 = "33"
            Case "Code_Wind_Manual" : Col3 = "44"
            Case "Code_Wind_CFE2008" : Col3 = "55"
            Case "Code_Wind_NBR6123" : Col3 = "66"
            Case Else : Col3 = "00"
        End Select

        ' COMPUTE Vortex code value
        Select Case GlobalBribeLor.StackSys.Codes.Code_Vortex
            ' A disabled vortex check still gets its own code, "60", which keeps it separate from
            ' an unknown value, "00".
            Case "Code_Vortex_ISO13705" : Col4 = "10"
            Case "Code_Vortex_STS16" : Col4 = "20"
            Case "Code_Vortex_BS4076" : Col4 = "30"
            Case "Code_Vortex_CICIND10" : Col4 = "40"
            Case "Code_Vortex_CICIND99" : Col4 = "50"
            Case "Code_Vortex_Disable" : Col4 = "60"
            Case "Code_Vortex_Euro" : Col4 = "70"
            Case "Code_Vortex_Indian" : Col4 = "80"
            Case "Code_Vortex_NBCC10" : Col4 = "90"
            Case "Code_Vortex_NBCC15" : Col4 = "11"
            Case "Code_Vortex_CFE2008" : Col4 = "13"
            Case Else : Col4 = "00"
        End Select

        ' COMPUTE Fatigue code value
        Select Case GlobalBribeLor.StackSys.Codes.Fatigue
            ' An explicit "None" fatigue selection encodes as "7", so it stays distinct from an
            ' unrecognized value, which encodes as "0".
            Case "Code_Fatigue_AISC9th" : Col5 = "1"
            Case "Code_Fatigue_AISC36010" : Col5 = "2"
            Case "Code_Fatigue_CICIND99" : Col5 = "3"
            Case "Code_Fatigue_CICIND10" : Col5 = "4"
            Case "Code_Fatigue_DIN4133" : Col5 = "5"
            Case "Code_Fatigue_Euro" : Col5 = "6"
            Case "Code_Fatigue_None" : Col5 = "7"
            Case Else : Col5 = "0"
        End Select

        ' COMPUTE Seismic code value
        Select Case GlobalBribeLor.StackSys.Codes.Code_Seismic
            ' Several seismic options share one digit: both Indian variants give "1", IBC15, IBC21
            ' and IBC24 all give "5", and None and unknown both give "0". These options cannot be
            ' told apart in the posted string.
            Case "Code_Seismic_Indian" : Col6 = "1"
            Case "Code_Seismic_Indian2015" : Col6 = "1"
            Case "Code_Seismic_UBC" : Col6 = "2"
            Case "Code_Seismic_Manual" : Col6 = "3"
            Case "Code_Seismic_IBC12" : Col6 = "4"
            Case "Code_Seismic_IBC15" : Col6 = "5"
            Case "Code_Seismic_IBC21" : Col6 = "5"
            Case "Code_Seismic_IBC24" : Col6 = "5"
            Case "Code_Seismic_Response" : Col6 = "6"
            Case "Code_Seismic_NBCC10" : Col6 = "7"
            Case "Code_Seismic_NBCC15" : Col6 = "8"
            Case "Code_Seismic_Euro" : Col6 = "9"
            Case "Code_Seismic_None" : Col6 = "0"
            Case Else : Col6 = "0"
        End Select

        Return Col1 & Col2 & Col3 & Col4 & Col5 & Col6
    End Function

    ''' <summary>
    ''' Encodes the damper type, a fixed position placeholder of "0", NumOfModes as at least two
    ''' digits, and the first damping ratio scaled to four digits. This reads DampFreqCol(0), so it
    ''' assumes the collection has at least one entry.
    ''' </summary>
    Private Function Counter3() As String
        '--------------------------------------------------------------
        ' COUNTER TYPE 3: Vortex/damper parameters: Type,Iterations,Damping ratio
        '--------------------------------------------------------------
        Dim Col1 As String

        ' COMPUTE Damper type code value
        Select Case GlobalBribeLor.StackSys.DampCriteria.Vortex_Device
            ' "None" maps to "5" and any device not in this list maps to "6", so the two cases
            ' stay distinguishable.
            Case "Tuned Liquid Damper" : Col1 = "1"
            Case "Tuned Mass Damper" : Col1 = "2"
            Case "Helical Strakes" : Col1 = "3"
            Case "Damping Pad" : Col1 = "4"
            Case "None" : Col1 = "5"
            Case Else : Col1 = "6"
        End Select

        ' COMPUTE Damper position: START
        ' --------------------------------------------------------------
        ' Empty for now
        Dim Col2 = "0"
        ' --------------------------------------------------------------
        ' COMPUTE Damper position: STOP

        ' COMPUTE Number of iterations code value
        Dim Col3 = String.Format("{0:D2}", GlobalBribeLor.StackSys.DampCriteria.NumOfModes)

        ' COMPUTE Damping ratio code value
        Dim MyDamping = CInt(GlobalBribeLor.StackSys.DampCriteria.DampFreqCol(0).Damping * 1000)
        ' The damping ratio is multiplied by 1000 and rounded by CInt, then left-padded with
        ' zeros. For example, 0.025 becomes 25 and then "0025". PadLeft never shortens the text,
        ' which is why the Return trims it with Left(…, 4).
        Dim Col4 = String.Format("{0}", MyDamping.ToString.PadLeft(4, "0"c))

        ' Send back Counter 3 strings
        Return Col1 & Col2 & Col3 & Left(Col4, 4)
    End Function

    ''' <summary>
    ''' Returns nine presence flags, using "1" when a feature is present and "2" when it is absent.
    ''' Most flags test whether a collection is non-empty.
    ''' </summary>
    Private Function Counter4(Riser As ClsRiser) As String
        '-----------------------------------------------
        ' IS PRESSURE SHELL PLUS AVAILABLE
        Dim Col1 = If(Riser.IsPressure, "1", "2")

        '-----------------------------------------------
        ' IS JACKETS AVAILABLE
        Dim Col2 = If(Riser.Jackets.Count > 0, "1", "2")

        '-----------------------------------------------
        '  IS BREACH AVAILABLE
        Dim Col3 = If(Riser.BreachCol.Count > 0, "1", "2")

        '-----------------------------------------------
        '  IS NOZZLE AVAILABLE
        Dim Col4 = If(Riser.NozzleCol.Count > 0, "1", "2")

        '-----------------------------------------------
        '  IS FLARE AVAILABLE
        ' REMARKS: Flare available means its type different than NONE
        ' --------------------------------------------------------------
        Dim Col5 = If(UCase(Riser.Flare.Type) <> UCase("NONE"), "1", "2")

        ' --------------------------------------------------------------
        ' IS PIPING AVAILABLE
        Dim Col6 = If(Riser.Piping.Count > 0, "1", "2")

        '-----------------------------------------------
        '  IS FLANGE AVAILABLE
        Dim Col7 = If(Riser.StrucFlanges.Count > 0, "1", "2")

        '-----------------------------------------------
        '  IS LADDER AVAILABLE
        Dim Col8 = If(Riser.Ladders.Count > 0, "1", "2")

        '-----------------------------------------------
        '  IS PLATFORM AVAILABLE
        Dim Col9 = If(Riser.Platforms.Count > 0, "1", "2")

        ' For example, a pressure riser with one ladder, no flare and nothing else gives
        ' "122222212".
        Return Col1 & Col2 & Col3 & Col4 & Col5 & Col6 & Col7 & Col8 & Col9
    End Function

    ''' <summary>
    ''' The first five flags follow Counter4's convention, "1" for present and "2" for absent. They
    ''' are followed by the license type and three machine codes from Computer_Sys_Info, each
    ''' inserted as-is, so the total length depends on what those sources return.
    ''' </summary>
    Private Function Counter5(Riser As ClsRiser) As String
        '-----------------------------------------------
        ' IS VERTICAL STIFFENER AVAILABLE
        Dim Col1 = If(Riser.StiffVerticals.Count > 0, "1", "2")

        '-----------------------------------------------
        ' IS STIFFENER RING AVAILABLE
        Dim Col2 = If(Riser.RiserStiffRings.Count > 0, "1", "2")

        '-----------------------------------------------
        ' IS REFRACTORY AVAILABLE
        Dim Col3 = If(Riser.Refractory.Count > 0, "1", "2")

        '-----------------------------------------------
        ' IS METRIC UNITS USED
        Dim Col4 = If(UCase("METRIC") = GlobalVars.UnitsGlobal, "1", "2")

        '-----------------------------------------------
        ' IS EXTERNAL LOAD AVAILABLE
        Dim Col5 = If(Riser.ExtLoads.Count > 0, "1", "2")

        '-----------------------------------------------
        ' LICENSE TYPE
        Dim Col6 = SecurityLibrary.LicType


        '-----------------------------------------------
        ' SYSTEM INFORMATION: OS, 64 BIT, MEMORY
        Dim MyInfo As New Computer_Sys_Info
        ' Only the OS code is converted explicitly. The 64-bit and memory codes are joined with &,
        ' which converts non-string values to text.
        Dim Col7 = MyInfo.Post_Code_OS.ToString
        Dim Col8 = MyInfo.Post_Code_64bit
        Dim Col9 = MyInfo.Post_Code_Memory

        Return Col1 & Col2 & Col3 & Col4 & Col5 & Col6 & Col7 & Col8 & Col9
    End Function

    ''' <summary>
    ''' Resolves the riser and posts all five counter strings in one call. Because the arguments are
    ''' evaluated left to right, Counter1 through Counter5 all run before the post.
    ''' </summary>
    Sub CounterPostData()
        ' Falls back to a new ClsRiser so the riser-based counters have an object to read when no
        ' riser is loaded.
        Dim Riser As ClsRiser = If(GlobalBribeLor.StackSys.Riser Is Nothing, New ClsRiser, GlobalBribeLor.StackSys.Riser)

        ' COMPUTE COUNTER CODE FOR ANALYTICAL STATISTICS
        SecurityLibrary.PostClosingDataToSolo(Counter1(Riser), Counter2(), Counter3(), Counter4(Riser), Counter5(Riser))
    End Sub
End Class
