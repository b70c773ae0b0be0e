Imports ValretroLibraryVB

''' <summary>
''' Builds the release-notes section of the report. Every entry is fixed text, so changing the
''' notes means editing this module; nothing here reads project data.
''' </summary>
Public Module StackVersionHistory

    ''' <summary>
    ''' Returns a new collection on every call, so callers get a fresh copy of the whole history
    ''' each time. The order of the Add calls below is the order in which releases appear in the
    ''' output: newest first, then descending by version number.
    ''' </summary>
    Public Function GetVersionHistory() As ClsOutput_Collection
        ' Each release is added as one child collection. Adding a release out of sequence puts
        ' it out of sequence in the report, because nothing here sorts.
        Dim retVal As New ClsOutput_Collection
        ' New releases go above this line so the list stays in descending order. Each call
        ' passes the version number, the date text as it should be shown, and one array item
        ' per note. Items carry no leading "• ", unlike the hand-built Get56xx functions
        ' further down, so a bullet added here would not match the other VersionRelease calls.
        retVal.Add(ValretroFunctions.VersionRelease(5758, "May 22, 2025", {
            "Fix behaviors of Structural Flange's Inside Stack CheckBox",
            "Refine logic that attempted to address tiny deflections and the math blowing up.",
            "Fix issue with missing report sections"
}))
        ' Some notes in these arrays use non-ASCII characters (β, ≤, °, •). The file must be
        ' saved in an encoding that keeps them, or the text shown in the report changes.
        retVal.Add(ValretroFunctions.VersionRelease(5757, "May 12, 2025", {
            "Fix Damping Menu update issues",
            "Fix invalid Damping Frequency for TMD",
            "Fix Breach Reinforcement Button Text",
            "Fix AISC Channel Size incorrectly listed",
            "Fix missing FBC Standards",
            "Fix NullReferenceException on Design Codes",
            "Fix β calculating NaN rads issue",
            "Fix Breach Menu Reinforcements issues for Custom Shapes",
            "Performance Improvements",
            "Nozzle Repad was messed up graphically when a flange was also selected",
            "Nozzle Loads were not being added correctly to the overall stack analysis",
            "Nozzle Loads COG was always showing as zero",
            "Floor live weight was incorrectly displaying pressure instead of weight, but correct weight was being considered in analysis.",
            "Breach use of Custom Shape for stiffeners restricted to only use Section Property Method",
            "Improve Report Window",
            "Improve Report Layout"
}))
        ' A single note may be a long paragraph. It stays one array item, so it is shown as
        ' one entry rather than split into several.
        retVal.Add(ValretroFunctions.VersionRelease(5756, "May 01, 2025", {
                        "Made some improvements to the calculations for Structural Flanges with Gussets. We revised the approach to determine the portion of the bolt load transferring to the gussets and radially to the shell. There is an article on this topic in our Knowledge base.  The new method gives more favorable results for local stress due to gussets, and it gives more logical and consistent results when compared to a flange thickness without gussets; however, due to a mistake in the equation for thickness the thickness required is sometimes higher now than in previous versions.",
                        "Deflection Limit for Lifting was using wrong Riser dimension",
                        "Breach analysis was not being included when reference elevations were used",
                        "Fix some bugs with Elevations displayed in breach analysis when reference values used.",
                        "Design Codes would crash after you ran an analysis and then opened it.",
                        "Even if Floor wasn't being used, it caused problem with analysis if there was an error in its calculations"
}))
        ' Release 5755 has seven notes, so this call passes a seven-element array. The array
        ' literal gets the type String() from its elements. The indentation of the elements and of
        ' the closing brackets is only source layout. Only the characters between the quotes
        ' become note text.
        retVal.Add(ValretroFunctions.VersionRelease(5755, "April 23, 2025", {
                        "When member is very short (approx < 3 inches [75 mm] the shear calculation is inaccurate. Added logic so that if member is same as the member above it then use that data to give better force calculation for the short member",
                        "Guy Wire Load summary shouldn't include load combo's that were not being checked for stress",
                        "Fix bug where Operating Loads from Nozzles weren't being added to the Operating Weight",
                        "Structural Flanges were getting zero loads for guyed stacks",
                        "Fix bug with support chair not at correct elevation when a pinned support type is set",
                        "Fix Guy Wire Cable properties to be editable when override is selected",
                        "Fix docx coming through as blank when selected as an output option"
}))
        ' This release has three notes. The call is built like every other VersionRelease call in
        ' the method: only the integer, the date string and the array contents change. So a new
        ' release can be added by copying any one of these calls and editing those three parts.
        retVal.Add(ValretroFunctions.VersionRelease(5754, "April 15, 2025", {
                        "Fix speed issues for non-linear analysis on guy wire stacks",
                        "Added validation for Guy Symmetrical checkbox",
                        "Fix speed for opening strucflange window after running an analysis"
}))
        ' This release has nine notes. Characters such as * and # are ordinary characters inside a
        ' VB string literal. Only a double quote has to be written twice ("") for it to appear
        ' once in a note.
        retVal.Add(ValretroFunctions.VersionRelease(5753, "April 09, 2025", {
                        "Nozzle Loads only to use worst vertical in weight summary, previously it was adding all Fy components for a given nozzle",
                        "Nozzle Loads * that indicates worst case for that load type was always selecting the first one, not the worst case",
                        "WRC Nozzle Load # was showing incorrect number",
                        "Nozzle Loads converted to 'weights' will use the Maximum magnitude and always have it acting downward.",
                        "Fix several issues with StrucFlange UI",
                        "Fix issues with design codes UI",
                        "Fix error that was supposed to be a warning for Lift Analysis inputs",
                        "Fix Flange loads not properly populating for Lift Analysis",
                        "Fix stress factor warning in lift analysis to reflect correctly based on the chosen design code"
}))
        ' A release with one note still passes a one-element array in braces rather than a bare
        ' string. This keeps the call shape the same as in the longer releases.
        retVal.Add(ValretroFunctions.VersionRelease(5752, "April 03, 2025", {
                        "Fix crashing on start up"
}))
        ' Releases 5752 and 5751 have the same date text. Nothing here checks dates for uniqueness
        ' or order, so both entries appear in call order, with 5752 above 5751.
        retVal.Add(ValretroFunctions.VersionRelease(5751, "April 03, 2025", {
                        "ASME STS-1 when you disable STS-1 Ring and Min Thk checks they still displayed",
                        "ASCE 7 Ke factor for altitude was significantly lower than it should be when a value was entered for altitude. This bug has existed from v5745 until v5750.",
                        "Fix issues with Stiffener UI selections not updating correctly",
                        "Fix Material Database UI not updating correctly",
                        "Fix issue with running lifting analysis on GuyWire stack causing crash",
                        "Corrected URsb results for Breach Analysis"
}))
        ' This release has three notes. Decimal places, unit names and code names inside a note
        ' are plain characters. The module reads no settings, so the note prints the same whatever
        ' units or code are selected in a project.
        retVal.Add(ValretroFunctions.VersionRelease(5750, "March 28, 2025", {
                        "Fix issue with SA inputs in NBC2020 not allowing inputs beyond the 3rd decimal place",
                        "Fix issue with values in NBC2020 not saving",
                        "Fix issue with Flat bar stiffener inputs not working correctly"
}))
        ' The version is written as an integer literal here, while the hand-built releases further
        ' down pass it as the text "5700" and so on. The report order comes only from the position
        ' of each Add call, so mixing the two forms does not reorder anything.
        retVal.Add(ValretroFunctions.VersionRelease(5749, "March 26, 2025", {
                        "Euro Vortex wasn't finding Nodes/Anti-nodes correctly for a guyed stack",
                        "Euro Wind didn't allow you to enter K value due to round-off to 1 digit",
                        "Fix issue with breach graphic being extended due to reference elevation",
                        "Fix guy lug not showing in output",
                        "Fix error with floor causing a crash"
}))
        ' This release has three notes. A note can name units or input fields, but the module
        ' converts nothing, so the text appears exactly as typed.
        retVal.Add(ValretroFunctions.VersionRelease(5748, "March 24, 2025", {
                        "NBCC Wind pressures always entered in kPa regardless of whether metric or imperial units in use",
                        "Euro check to see if beam theory can be used has some incorrect values being displayed due to conversion errors.",
                        "Structural Flange the Radial BCD and Radial OD descriptions in input grid were backwards"
}))
        ' This release has a single long note. The two spaces after the first sentence are part of
        ' the string literal and are passed on as they are.
        retVal.Add(ValretroFunctions.VersionRelease(5747, "March 17, 2025", {
                        "Fixed a lot of problems found with the Breach Stiffener checks per AISC.  Cleaned up the output to make it easier to read and fixed mistakes found as well as calculations that were not being performed (i.e. NaN or Infinity)."
}))
        ' Each call builds its own array. No note array is shared between releases, so editing one
        ' release's notes cannot change another's.
        retVal.Add(ValretroFunctions.VersionRelease(5746, "March 10, 2025", {
                        "Report-a-bug window modified to allow user to attach file(s)",
                        "Fix calculations for Guy Wire stacks",
                        "Fix issues not saving in IBC design Codes"
}))
        ' This release has four notes. Parentheses and hyphens inside the strings are literal
        ' characters, not expressions.
        retVal.Add(ValretroFunctions.VersionRelease(5745, "March 04, 2025", {
                        "ASME STS-1 Allowable stress equations corrected",
                        "Euro Vortex Shedding (Method 1) and Fatigue wasn't running for a Guyed stack",
                        "Fix incorrect design code title for IBC 2024 (ASCE 7-22) seismic",
                        "Fix SMS not appearing as an input for IBC 2024 (ASCE 7-22)"
}))
        ' This is a single-note release, passed as a one-element array like the others.
        retVal.Add(ValretroFunctions.VersionRelease(5744, "February 11, 2025", {
                        "Fix issue with Guy Wire Settings not saving"
}))
        ' The date text here has no zero padding ("6"), while nearby dates are written "03" and
        ' "11". The string is passed as typed, so each date shows its own padding and any
        ' consistency must be kept by hand.
        retVal.Add(ValretroFunctions.VersionRelease(5743, "February 6, 2025", {
                        "Fix null references to Riser",
                        "Fix speed issues with member/joint calculations"
}))
        ' This release has four notes. Section numbers and factors quoted in a note are plain
        ' text. No calculation in this module reads them.
        retVal.Add(ValretroFunctions.VersionRelease(5742, "February 03, 2025", {
                        "ASME STS-1 add Sec 4.3.38 which increases Cf on riser by 1.2 when stack spacing 3 diameters or less",
                        "Fixed cloning issue in Baseplate which was causing performance issues.",
                        "Fixed loading older versions with pipe attachments to display correctly",
                        "Fix Guy wire cable selection drop down menus"
}))
        ' The apostrophes in the first note are ordinary characters. In VB an apostrophe starts a
        ' comment only outside a string literal, so everything up to the closing double quote
        ' stays in the note.
        retVal.Add(ValretroFunctions.VersionRelease(5741, "January 30, 2025", {
                        "For flange and nozzles revised format of selections to reference DN for metric equivalent (i.e. '3 inch [DN 80]",
                        "Fix Stack Lifting Analysis from crashing",
                        "Fix validation for Lifting Analysis to show errors correctly"
}))
        ' This release has four notes. Version years and standard names inside the notes are text
        ' only. No code branches on them.
        retVal.Add(ValretroFunctions.VersionRelease(5740, "January 27, 2025", {
                        "Seismic per IBC 2024/ASCE 7-22 wasn't producing loads on the stack",
                        "ASME STS-1 Sc calculation when Variable Criteria is being used it will use the data from the worst variable diameter region.",
                        "Fixed issue with warnings not correctly displaying on tabs for design codes",
                        "Fixed validation issue for CEF2008 wind code"
}))
        ' This release has a single note, in a one-element array.
        retVal.Add(ValretroFunctions.VersionRelease(5739, "January 13, 2025", {
                        "Nozzle Load analysis wasn't displaying the worst case Unity Ratio in the summary table"
}))
        ' This release has two notes. Slashes inside the text, as in "vice/versa", are literal
        ' characters.
        retVal.Add(ValretroFunctions.VersionRelease(5738, "January 09, 2025", {
                        "Nozzle Load analysis was using an allowable local stress that was too low, did some clean-up of output formatting.",
                        "Fix guy settings not updating correctly when changed from lug and opened on settings or vice/versa"
}))
        ' This release has four notes. Each array element becomes its own entry, even when two
        ' elements are about the same feature.
        retVal.Add(ValretroFunctions.VersionRelease(5737, "January 06, 2025", {
                        "Baseplate calculations for anchor chair cleaned up some inconsistencies with units and symbols used in formulas.",
                        "Fix cone validation",
                        "Fix standard dims button for baseplate",
                        "Fix error with strakes data table causing crash"
}))
        ' This release has two notes. The version number is an Integer literal compiled into the
        ' program, not text parsed at run time, so the decimal and grouping settings the note
        ' talks about do not affect it.
        retVal.Add(ValretroFunctions.VersionRelease(5736, "January 03, 2025", {
                        "Fix error for international users who use a comma instead of a period for digit grouping and vice versa for decimals.",
                        "fix strake pitch/thickness check for output"
}))
        ' The order continues across a year change with no break. The list is flat, so no year
        ' grouping or year header is added anywhere in the history.
        retVal.Add(ValretroFunctions.VersionRelease(5735, "December 31, 2024", {
                        "Fix error with settings for international versions of windows"
}))
        ' This release has four notes. The % sign and the symbols in the last note are plain text
        ' inside the string.
        retVal.Add(ValretroFunctions.VersionRelease(5734, "December 27, 2024", {
                        "Breach reinforcement wasn't working when stiffener was a custom shape",
                        "Fix breach cutout in the graphic for the breach",
                        "Guy Wire pretension % vs Force visibility wasn't being updated when changed.",
                        "ASCE 7 Correct Vzm calculation to reference V rather than Vasd in equation displayed"
}))
        ' This release has three notes. The blank source line after this call adds nothing to the
        ' collection. Only an explicit AddBlank, as in the hand-built releases, adds spacing to
        ' the output.
        retVal.Add(ValretroFunctions.VersionRelease(5733, "November 25, 2024", {
                        "CEFSharp rollback to fix issue with running BribeLor/ValretroLug at the same time.",
                        "Fix issue with our stack material page not updating immediately when override is enabled.",
                        "Fix issue with Tstk displaying as 0 in output when it has a value"
}))

        ' This release has four notes. The empty source lines around this call are layout only, so
        ' the report shows no extra gap here.
        retVal.Add(ValretroFunctions.VersionRelease(5732, "November 15, 2024", {
                        "Fix Stack Supports missing items.",
                        "Flare tip multi-point area correct formula to multiply length by utility piping area calculation",
                        "Add help to Flare tip to demonstrate how wind area is being calculated.",
                        "Fix EN 1998-6 Seismic Crashing on value change"
}))

        ' This release has three notes. The ampersand in the last note is literal text inside the
        ' string, not the VB concatenation operator.
        retVal.Add(ValretroFunctions.VersionRelease(5731, "October 29, 2024", {
                        "Fix SupportChair TOC incorrectly indicating failure.",
                        "Fix DeferRefresh Error",
                        "Fix Ladder & Platform Shape Factor Disabled Error"
}))
        ' Releases 5730 and 5729 have the same date text. As with 5752 and 5751, their order in
        ' the report is simply their call order.
        retVal.Add(ValretroFunctions.VersionRelease(5730, "October 28, 2024", {
                        "Fix Tensile Load on Lug formula"
}))
        ' This release has two notes and shares its date with the release above.
        retVal.Add(ValretroFunctions.VersionRelease(5729, "October 28, 2024", {
                        "Fix Damping Criteria Menu issues",
                        "Fix SupportChair - Dstk and Tstk values being 0"
}))
        ' This release has one note. Putting it in a single string keeps it as one entry.
        retVal.Add(ValretroFunctions.VersionRelease(5728, "October 18, 2024", {
                        "Fix gusset weight calculations only considering 1 gusset instead of all"
}))
        ' This release has one note.
        retVal.Add(ValretroFunctions.VersionRelease(5727, "October 17, 2024", {
                        "Fix EuroCode Vortex Stack Arrangement Error"
}))
        ' This release has seven notes. Identifiers quoted in the text are plain characters. The
        ' module does not look them up, so renaming code elsewhere never changes these strings.
        retVal.Add(ValretroFunctions.VersionRelease(5726, "October 15, 2024", {
                        "Fix bug that caused Nozzle Loads to revert to Vertical load of a 1 inch nozzle, rather than the size selected",
                        "Fix nozzle validation",
                        "Fix multiple Master Material issues",
                        "Fix Deadman set not saving",
                        "Fix error being thrown when opening GenAttachConc",
                        "Fix GuyLug image displays",
                        "Fix crash issue with nozzle loads"
}))
        ' This release has three notes.
        retVal.Add(ValretroFunctions.VersionRelease(5725, "October 14, 2024", {
                        "Fix several validation issues",
                        "Fix graphical issues with structural flanges",
                        "Fix graphical dimension arrows to display correctly regardless of how big the stack is"
}))
        ' This release has five notes. The standard numbers in the first note are text only.
        retVal.Add(ValretroFunctions.VersionRelease(5724, "October 7, 2024", {
                        "Fix Typo in Seismic IBC 2021 to reference ASCE 7-16 rather than 7-10.",
                        "Made stacks transparent when modifying a Structural flange, baseplate, support chair, or breach",
                        "Fixed validation for criteria window",
                        "Fix validation for damping menu",
                        "Made several updates across the code base to reports and UI"
}))
        ' This release has one note. A full stop at the end of a note is kept, and notes elsewhere
        ' in the array sometimes lack one, because each string is used as typed.
        retVal.Add(ValretroFunctions.VersionRelease(5723, "September 23, 2024", {
                        "Fix Eurocode Stainless Steel Material Reduction Calculations."
}))
        ' This release has four notes.
        retVal.Add(ValretroFunctions.VersionRelease(5722, "September 17, 2024", {
                        "Fix invalid demo ht set to zero",
                        "Fix issue with Report TOC coloring not displaying on Vortex Shedding sections",
                        "Fix TOC layout for Vortex Shedding",
                        "Added Eurocode Stainless Steel Material Reduction"
}))
        ' This release has one note.
        retVal.Add(ValretroFunctions.VersionRelease(5721, "September 13, 2024", {
                        "Fixed reporting for StrucFlange"
}))
        ' This release has one note.
        retVal.Add(ValretroFunctions.VersionRelease(5720, "September 12, 2024", {
                        "Fixed Lu value for Strake length on Vortex Summary"
}))
        ' This release has four notes.
        retVal.Add(ValretroFunctions.VersionRelease(5719, "September 11, 2024", {
                        "Add Headers to all Design codes",
                        "Fix Multiple Strake validations",
                        "Fix Multiple Eurocode Vortex Report Sections",
                        "Added Titles to the Design Code tabs to make it more clear which criteria was being used"
}))
        ' This release has four notes. Expressions such as Vc>1.25*Vm inside the third note are
        ' note text, not code. The compiler sees them only as part of a string.
        retVal.Add(ValretroFunctions.VersionRelease(5718, "September 3, 2024", {
                        "Improve Application Opening Speed",
                        "Euro stress table had very high values due to conversion error recently introduced",
                        "Euro Vortex when multiple correlation lengths if one has Vc>1.25*Vm then it disregarded any subsequent correlation lengths that might not have met that criteria.",
                        "Cleaned up Stack life and cycles"
}))
        ' The elements from here down are indented a little further than those above. That is
        ' source layout only and has no effect on the notes.
        retVal.Add(ValretroFunctions.VersionRelease(5717, "August 26, 2024", {
                            "Baseplate change tension basis from ASME STS-1-2016 to just ASME STS-1"
}))
        ' This release has six notes.
        retVal.Add(ValretroFunctions.VersionRelease(5716, "August 19, 2024", {
                            "Cleaned up Report displaying Fields that didn't have an attachment/baseplate/floor/etc",
                            "Fix Vortex Output not displaying",
                            "Fixed GuyDamping check to apply changes when prompted and not require a re-run",
                            "Fix table conversion issues",
                            "General report cleanup",
                            "General table cleanup"
}))
        ' This release has four notes. Equation numbers and units in the text are not used by any
        ' code here.
        retVal.Add(ValretroFunctions.VersionRelease(5715, "August 12, 2024", {
                            "Fix Euro Wind equation 4.8 that was displayed incorrectly, but calc was correct.",
                            "Fix typo in Euro code description for Stress and Fatigue",
                            "Euro Wind Shape factor table was displaying Vm rather than V",
                            "Euro Wind Shape Factor table was incorrectly basing values on Z in ft rather than meters"
}))
        ' This release has one note.
        retVal.Add(ValretroFunctions.VersionRelease(5714, "August 6, 2024", {
                            "Fix issue where if there is a gap between ladders it would throw an error"
}))
        ' This release has six notes. The iteration count quoted in the first note is part of the
        ' text. No loop in this module uses it.
        retVal.Add(ValretroFunctions.VersionRelease(5713, "July 31, 2024", {
                            "Baseplate when Brownell & Young procedure iterations reach 50 and no convergence, then revert to Pbolt equation per STS",
                            "Fix FileIO issue impacting Lift Extractions and Improved reporting",
                            "Improved Tables for Stack Compressive Stresses",
                            "Fixed error with Ladders if Reference Elevation was set too high",
                            "Fixed Wind Load calculations for Helical Strakes",
                            "Fixed Helical Strakes Validation"
}))
        ' This release has twelve notes, the second-largest array among the VersionRelease calls
        ' after 5757 with sixteen. The ≤ character in one note relies on the file encoding
        ' described above.
        retVal.Add(ValretroFunctions.VersionRelease(5712, "July 29, 2024", {
                            "Wind Area Analysis's Calculations Refinements & Improved Reporting",
                            "When vortex shedding deflection very small it could cause tolerance issue which triggered a calculation that wasn't needed.",
                            "Structural Flange add Flange & Bolt Material to Output",
                            "Vortex shedding deflection estimates that were ≤ 0.01 triggered manual calculation of deflection",
                            "Vortex shedding manual deflection calc did not include Pretension when guyed, so deflections were huge.",
                            "Add A-193-B7M bolt material to database",
                            "Lifting analysis allowed you to enter a tailing point below the bottom of the stack.",
                            "Lifting analysis wasn't showing validation checks for stress factor when ASME STS-1-2021 selected",
                            "Fix displayed dimensions for Support Lug Chair",
                            "Fix Validation for vertical stiffener",
                            "Fix elements not enabling correctly when selecting custom design codes",
                            "Fix outputs related to Nozzle Loads"
}))
        ' This release has three notes.
        retVal.Add(ValretroFunctions.VersionRelease(5711, "July 8, 2024", {
                            "Support Chair wasn't allowing use to specify Bolt Pretension",
                            "The pretension units were not displaying correctly",
                            "Fixed Validation of Baseplate Washer Bolt Diameter"
}))
        ' This release has three notes.
        retVal.Add(ValretroFunctions.VersionRelease(5710, "July 1, 2024", {
                            "Fix Baseplate UI visibility for baseplate Types",
                            "Fix FileIO for Design Code - Euro Code wind loads for Destination",
                            "Reaction Max Summary was not consolidating DM that had multiple guy wires attached"
}))
        ' This release has two notes.
        retVal.Add(ValretroFunctions.VersionRelease(5709, "June 26, 2024", {
                            "Fix issue with STS-1 for lifting analysis where allowable stress wasn't being populated",
                            "Max reaction summary wasn't including guy wire deadmen"
}))
        ' This release has five notes.
        retVal.Add(ValretroFunctions.VersionRelease(5708, "June 25, 2024", {
                            "Fix Application Error when changing Guy Lug to None",
                            "Fix window sizing on Guy Lug",
                            "Fix Validation issues on Guy Lug, Structural Flange, and Nozzle Loads",
                            "Fix Metric Warnings and Errors Issues",
                            "Fix plate washer issue for baseplate so that now you can pick a type"
}))
        ' The elements from here down sit at a shallower indentation than the calls above. Only
        ' the quoted strings are data, so this changes nothing in the output.
        retVal.Add(ValretroFunctions.VersionRelease(5707, "June 24, 2024", {
        "Custom ASME STS-1 when ASCE 7-10 selected no option to disable STS wind for non-self supported stack",
        "Fix problem with multiple entries for deadmen in reaction table",
        "Now able to setup a default file path for new projects in File>Settings>Path Settings",
        "Fixed Nozzle API Nominal Diameter not reflecting correctly.",
        "StrucFlange window, form, output, and 3D model all adjusted and fixed"
}))

        ' This release has six notes, the first of them a long paragraph. The closing brackets are
        ' indented on this call and the next ones, which is also layout only.
        retVal.Add(ValretroFunctions.VersionRelease(5706, "June 19, 2024", {
    "Section properties for regions with breach and/or nozzles was not always finding the correct principal axis. Our testing indicated that usually errors were in the range of 5% of less, but sometimes were as high as 20%.  Sometimes the results were conservative and other times too liberal.",
    "Fix Key Diagrams for Baseplates and Support Chairs",
    "Improve performance and fix issues related to Placement and Sizing sliders",
    "Lifting analysis wasn't populating Cold Allowable stress and so it threw error",
    "Fix validation errors shown with springs, even when springs not utilized",
    "Fix 'DeferRefresh' is not allowed error"
        }))
        ' This release has two notes. It is the last VersionRelease call before the two beta
        ' sections. Those sections are added right after it, so they appear directly under 5705.
        retVal.Add(ValretroFunctions.VersionRelease(5705, "June 06, 2024", {
    "Ladder had a bug with wind area, when bottom elevation of ladder was zero the ladder wind area was sometimes not calculated",
    "Fix Baseplate help which had the images listed twice and articles at the bottom where they were hard to find"
        }))
        ' The two beta sections are added right after the 5705 release and before 5704, so
        ' they read as part of 5705. Moving these two calls moves the sections in the report.
        retVal.Add(Get5705SpringsBeta())
        ' Being added second, the gap section follows the springs section. Swapping these two
        ' calls swaps the order in which the two beta sections appear.
        retVal.Add(Get5705GapBeta())
        ' The VersionRelease calls end at 5702 below. From 5701 down, each release is built by
        ' its own Get function instead.
        retVal.Add(ValretroFunctions.VersionRelease(5704, "June 04, 2024", {
    "GuyLug analysis shouldn't be shown if Guy lug type is none",
    "Spelter selection criteria when not an exact diameter match had a flaw in logic that sometimes surfaced",
    "CICIND 10 wind had unit issues for Vtop where it was shown as Mph instead of m/s. Old calculation produced values significantly too high."
        }))
        ' This release has seven notes. The < and > characters in the last note are ordinary
        ' string characters.
        retVal.Add(ValretroFunctions.VersionRelease(5703, "May 24, 2024", {
    "GuyLug Single ring check was not always performed",
    "Euro Check per EN 1993.3.2 Eq 5.1 was not displaying all supporting parameters",
    "ASME STS-1 fix floating point problem with Minimum Stiff Ring check when OD was exactly on table value",
    "Fix Deadmen sets elevation which didn't consider the reference elevation",
    "Fix edge case with Flare tip where diameters used for weight could be messed up.",
    "NBCC had issue where first time ran the period was infinity, then subsequent times it was correct",
    "Fixed formatting problem when < or > was used in descriptions"
        }))
        ' This release has three notes and is the last of the VersionRelease calls. With the 5758
        ' call first, there are 57 such calls, one for each number from 5758 down to 5702, with
        ' none skipped.
        retVal.Add(ValretroFunctions.VersionRelease(5702, "May 15, 2024", {
    "ASCE 7-16/22 Rn Equation displayed was incorrect, but calculated value was correct",
    "v5700 error introduced, when metric units selected temperatures messed up for Riser Material, Floor, Baseplate",
    "StrucFlange images added"
        }))
        ' From here on, each Get function builds one release by hand. These calls follow the
        ' same descending order, and each function runs once per GetVersionHistory call.
        retVal.Add(Get5701())
        ' Get5700 has seven notes and ends without a trailing blank, like Get5701.
        retVal.Add(Get5700())
        ' Get5699 writes the bullet inside the interpolated string instead of joining it on. The
        ' resulting text matches the joined form.
        retVal.Add(Get5699())
        ' Get5698 is the only builder that computes a value before creating its collection. It
        ' builds a subscripted symbol first and then interpolates it into a note.
        retVal.Add(Get5698())
        ' Get5697 has eight notes.
        retVal.Add(Get5697())
        ' Get5696 uses the abbreviated month form "Mar" in its date text. Dates are shown as
        ' typed, so the abbreviation carries through to the report.
        retVal.Add(Get5696())
        ' Get5695 has sixteen notes, the most of any hand-built release.
        retVal.Add(Get5695())
        ' Get5694 is the first hand-built release that ends with AddBlank and returns With() with
        ' parentheses. From here down the builders follow that shape.
        retVal.Add(Get5694())
        retVal.Add(Get5693())
        retVal.Add(Get5692())
        ' Get5691 has five notes. One of them is a long sentence kept as a single entry.
        retVal.Add(Get5691())
        retVal.Add(Get5690())
        retVal.Add(Get5689())
        ' Get5688 has two notes.
        retVal.Add(Get5688())
        retVal.Add(Get5687())
        ' Get5686 has twelve notes.
        retVal.Add(Get5686())
        retVal.Add(Get5685())
        retVal.Add(Get5684())
        ' Get5683 has two notes. One of them states the release was internal, but it is still
        ' added and shown like any other.
        retVal.Add(Get5683())
        retVal.Add(Get5682())
        ' Get5681 has four notes.
        retVal.Add(Get5681())
        retVal.Add(Get5680())
        retVal.Add(Get5679())
        retVal.Add(Get5678())
        retVal.Add(Get5677())
        ' Get5676 has three notes.
        retVal.Add(Get5676())
        retVal.Add(Get5675())
        ' Get5674 has thirteen notes.
        retVal.Add(Get5674())
        retVal.Add(Get5673())
        retVal.Add(Get5672())
        retVal.Add(Get5671())
        ' Get5670 and Get5669 pass the same date text, so they appear one after the other in call
        ' order.
        retVal.Add(Get5670())
        retVal.Add(Get5669())
        retVal.Add(Get5668())
        retVal.Add(Get5667())
        ' Get5666 uses the full month name "August", while the release above it uses "Aug". Each
        ' date string is kept exactly as written.
        retVal.Add(Get5666())
        ' Get5665 has a bullet followed by two lettered sub-items, each a separate AddLineMulti.
        retVal.Add(Get5665())
        retVal.Add(Get5664())
        retVal.Add(Get5663())
        retVal.Add(Get5662())
        ' Get5661 passes an empty date string and holds a single note.
        retVal.Add(Get5661())
        retVal.Add(Get5660())
        ' Get5659 is the only hand-built release with a level-1 sub-heading inside it.
        retVal.Add(Get5659())
        ' From Get5658 down to Get5631, every builder passes an empty date string to AddHdr.
        retVal.Add(Get5658())
        retVal.Add(Get5657())
        retVal.Add(Get5656())
        retVal.Add(Get5655())
        retVal.Add(Get5654())
        retVal.Add(Get5653())
        retVal.Add(Get5652())
        retVal.Add(Get5651())
        retVal.Add(Get5650())
        retVal.Add(Get5649())
        retVal.Add(Get5648())
        retVal.Add(Get5647())
        retVal.Add(Get5646())
        retVal.Add(Get5645())
        retVal.Add(Get5644())
        retVal.Add(Get5643())
        retVal.Add(Get5642())
        ' Get5641 places a blank line after every note rather than only at the end.
        retVal.Add(Get5641())
        ' Get5640 splits its notes into two groups with a blank line between them.
        retVal.Add(Get5640())
        retVal.Add(Get5639())
        retVal.Add(Get5638())
        retVal.Add(Get5637())
        retVal.Add(Get5636())
        retVal.Add(Get5635())
        retVal.Add(Get5634())
        retVal.Add(Get5633())
        retVal.Add(Get5632())
        ' Get5631 is the last Add, so its release is the final child of the collection and the
        ' last entry in the section.
        retVal.Add(Get5631())
        ' The returned collection holds one child per Add call above, in call order.
        Return retVal
    End Function

    ''' <summary>
    ''' Builds the sub-section describing the springs beta option shown with release 5705. It
    ''' has no version number or date, only a header and text.
    ''' </summary>
    Private Function Get5705SpringsBeta() As ClsOutput_Collection
        ' Each beta builder owns its own local collection. Nothing added here can reach the gap
        ' section or any release, because o exists only inside this call.
        Dim o As New ClsOutput_Collection
        ' Header level 1 is the level Get5659 uses for a sub-heading inside a release, while
        ' every release header uses level 0. The same text is passed twice, so edit both
        ' together or they will differ.
        o.AddHdr(1, $"New Springs Functionality - Beta", $"New Springs Functionality - Beta")

        ' Blank lines separate the paragraphs. Removing them runs the text together.
        o.AddBlank()
        ' Every AddLineMulti call in this module passes 105 in the sixth position, with the
        ' positions in between left at their defaults. New lines should pass the same value so
        ' they lay out like the rest.
        o.AddLineMulti($"Used to simulate flexibility in the supports for the structure and deadmen.", , , , , 105)
        ' This blank separates the first paragraph from the second. The paragraph text itself
        ' carries no line break.
        o.AddBlank()
        ' This is the second paragraph of the springs description, passed with the same width
        ' value as every other line.
        o.AddLineMulti($"This could be used to represent the case where the stack or deadmen is supported by another structure which can not be considered rigid.", , , , , 105)
        ' This blank separates the second paragraph from the link line below it.
        o.AddBlank()
        ' This line is the only link in the history. The caption, target and shown text are
        ' passed separately.
        o.AddURL("See article for more details:", "https://www.vendor.example/stack-supported-on-structure/", "Stack Supported on Structure")
        ' This blank separates the link from the shared closing note.
        o.AddBlank()
        ' The same shared note closes both beta sections, so editing it changes both. CStr is
        ' used because the text arguments here are strings.
        o.AddLineMulti(CStr(GlobalBribeLor.BribeLorUltimateNote), , , , , 105)
        ' This trailing blank separates the springs section from the gap section's header, which
        ' is the next child added to retVal.
        o.AddBlank()
        ' The collection added to the history is whatever With() returns, not o itself.
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the sub-section describing the gap beta option shown with release 5705. It uses
    ''' the same level-1 header and layout as Get5705SpringsBeta.
    ''' </summary>
    Private Function Get5705GapBeta() As ClsOutput_Collection
        ' The gap section starts its own collection, just like the springs section. The two share
        ' only the closing note read from GlobalBribeLor.
        Dim o As New ClsOutput_Collection
        ' The header level and the repeated text follow the same pattern as the springs header.
        ' Unlike the springs section, the gap section has no link line.
        o.AddHdr(1, $"New Gap Functionality - Beta", $"New Gap Functionality - Beta")

        ' A blank line sits between the header and the description, as in the springs section.
        o.AddBlank()
        ' This describes the behaviour as shown to users: no lateral resistance until the
        ' displacement reaches the gap, then full restraint.
        o.AddLineMulti($"Specify a gap that is between the stack and support. In other words the stack will have no lateral resistance until the displacement at that elevation meets or exceeds this gap dimension and then full lateral restraint will be provided.", , , , , 105)
        ' This blank separates the description from the shared closing note.
        o.AddBlank()
        ' Same shared note as in the springs section, so both sections end with identical
        ' text.
        o.AddLineMulti(CStr(GlobalBribeLor.BribeLorUltimateNote), , , , , 105)
        ' This trailing blank separates the gap section from the 5704 release, which is added
        ' right after it.
        o.AddBlank()
        ' The result of With() is what GetVersionHistory adds to retVal, in the same way as for
        ' the springs section.
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5701. Each hand-built release has the same shape: a level-0
    ''' header, a blank line, then one AddLineMulti per note.
    ''' </summary>
    Private Function Get5701() As ClsOutput_Collection
        ' Every hand-built release follows the same sequence: create a collection, add a header,
        ' add a blank, add one line per note, then return With. Nothing outside the function
        ' touches o.
        Dim o As New ClsOutput_Collection
        ' The version number appears twice, once on its own and once inside the title. Both
        ' should match the function name, and the last argument is the date text as shown.
        o.AddHdr(0, "5701", $"Version 5701", "May 8, 2024")
        ' This blank is always placed right after the level-0 header. Every hand-built release
        ' from 5701 to 5631 has it, so the first note never sits directly against the header.
        o.AddBlank()
        ' Joining "• " to the interpolated text gives the same string as one literal with the
        ' bullet inside. These strings are interpolated, so a literal { or } in a note must be
        ' doubled, or it is read as an interpolation hole.
        o.AddLineMulti("• " & $"Euro Vortex Shedding summary showed incorrect result of Pass vs Fail", , , , , 105)
        ' Each AddLineMulti call is one entry, so this release has three entries. A new note needs
        ' a new call, not extra text appended to an existing one.
        o.AddLineMulti("• " & $"Seismic weights not properly considering Live and Operating factors", , , , , 105)
        ' This function has no trailing AddBlank, unlike Get5694 and earlier, so the next
        ' release header follows this line directly.
        o.AddLineMulti("• " & $"Euro Vortex correlation elevations, Zcr and Vm not accounting for Reference elevation when stack elevated", , , , , 105)

        ' With is called without parentheses. VB treats this the same as With().
        Return o.With
    End Function
    ''' <summary>
    ''' Builds the notes for release 5700. It has no trailing blank line, like Get5701.
    ''' </summary>
    Private Function Get5700() As ClsOutput_Collection
        ' This release repeats the Get5701 sequence: a fresh collection, a header, a blank, and
        ' then its notes.
        Dim o As New ClsOutput_Collection
        ' The version appears as the string "5700" and inside "Version 5700". Both must be changed
        ' together if the number is edited.
        o.AddHdr(0, "5700", $"Version 5700", "April 30, 2024")
        ' This is the header-to-notes blank, as in every hand-built release.
        o.AddBlank()
        ' Values such as R = 2 are part of the note text. The surrounding $ adds nothing here
        ' because the string has no holes.
        o.AddLineMulti("• " & $"IBC Seismic recommended R = 2 for a guyed stack, and it should be R = 3", , , , , 105)
        o.AddLineMulti("• " & $"ASME STS-1 DisableSTS parameter not being saved for ASCE 7-10 and later", , , , , 105)
        o.AddLineMulti("• " & $"ASME STS-1 DisableSTS should be true when a stack is Guy Wire Supported", , , , , 105)
        ' This note names a supplier catalog only as text. Nothing in this module reads catalog
        ' data.
        o.AddLineMulti("• " & $"Turnbuckle data updated to match latest crosby catalog and to include all sizes", , , , , 105)
        o.AddLineMulti("• " & $"Baseplate gusset spacing wording changed to be more clear", , , , , 105)
        o.AddLineMulti("• " & $"Structural flange tooltips cleaned up", , , , , 105)
        ' This is the last of seven notes. No AddBlank follows, so the next release header comes
        ' straight after this line.
        o.AddLineMulti("• " & $"GuyLug welding checks had some recently introduced problems with line modulus", , , , , 105)

        ' This returns With without parentheses and without a trailing blank, matching Get5701.
        Return o.With
    End Function
    ''' <summary>
    ''' Builds the notes for release 5699. The bullet is written inside the string here instead
    ''' of joined on, which gives the same text.
    ''' </summary>
    Private Function Get5699() As ClsOutput_Collection
        ' The bullet-in-string form used from here down gives the same text as the joined form.
        Dim o As New ClsOutput_Collection
        ' The date text uses the full month name, as in Get5700.
        o.AddHdr(0, "5699", $"Version 5699", "April 22, 2024")
        o.AddBlank()
        ' The single quotes around Round are literal characters inside the double-quoted string.
        o.AddLineMulti($"• Fix error in Breach weight calculations when 'Round' is selected", , , , , 105)
        ' The standard and section references in this note are text only.
        o.AddLineMulti($"• Structural Flange removed Fi (Pretension) from tension calculation per AISC 360-16 Commentary CJ3.6", , , , , 105)
        o.AddLineMulti($"• Guy Lug Attachment calculations improved to be clearer and more professional", , , , , 105)
        ' This release ends without a trailing blank. It has three notes.
        Return o.With
    End Function
    ''' <summary>
    ''' Builds the notes for release 5698. It is the only release that builds part of a note
    ''' with a library helper instead of plain text.
    ''' </summary>
    Private Function Get5698() As ClsOutput_Collection
        ' The subscripted symbol is built once and interpolated twice into the note below, so
        ' both places show the same markup.
        Dim Pbolt As String = Global.ValretroLibraryVB.Html.Subscript("P", "bolt")
        ' The collection is created after the symbol is built. The order of these two steps does
        ' not matter, because Pbolt does not depend on o.
        Dim o As New ClsOutput_Collection
        ' The release header follows the same three-value pattern as its neighbours: the number as
        ' text, the title, and the date text.
        o.AddHdr(0, "5698", $"Version 5698", "April 9, 2024")
        o.AddBlank()
        ' This is the first of three notes.
        o.AddLineMulti($"• Riser isn't always shown when file first opened.", , , , , 105)
        o.AddLineMulti($"• Tuned Liquid Damper wasn't showing up in weight summary", , , , , 105)
        ' This is one long note. The two {Pbolt} holes are the only interpolation in this
        ' module that inserts a value.
        o.AddLineMulti($"• Baseplate {Pbolt} checked Brownell & Young to see if tension zero, and then if it was it followed STS equation. This created a problem in that when the STS equation used the {Pbolt} could actually become very large and start controlling the design.  Removed that check and followed Brownell & Young unless the STS was specifically selected by the user, or unless a steel support base was selected.", , , , , 105)
        ' This release ends without a trailing blank, like the releases above it.
        Return o.With
    End Function
    ''' <summary>
    ''' Builds the notes for release 5697.
    ''' </summary>
    Private Function Get5697() As ClsOutput_Collection
        ' This release has eight notes, built with the usual sequence.
        Dim o As New ClsOutput_Collection
        ' The date text here is "April 5", with no zero padding, shown as typed.
        o.AddHdr(0, "5697", $"Version 5697", "April 5, 2024")
        o.AddBlank()
        o.AddLineMulti($"• Nozzle breach analysis wasn't being included in output", , , , , 105)
        o.AddLineMulti($"• Riser Elements shouldn't have been showing validation errors", , , , , 105)
        o.AddLineMulti($"• Floor wasn't shifted properly when Grade Elevation specified", , , , , 105)
        o.AddLineMulti($"• Made Stack Dimensions screen a little taller to see multiple entries easier", , , , , 105)
        ' The word Mode and the number 1 are note text. Nothing here looks up mode shapes.
        o.AddLineMulti($"• When override mode 2 or higher the mode shapes sometimes showed Mode 1 shape due to problem with filtered duplicate frequencies", , , , , 105)
        ' This note names a standard edition as text only.
        o.AddLineMulti($"• ASCE 7-22 was using the incorrect Kz formula which is now changed in ASCE 7-22.", , , , , 105)
        o.AddLineMulti($"• Baseplate TOC entry would sometimes show pass (Green) when there were failures", , , , , 105)
        ' This is the last of eight notes. No trailing blank follows it.
        o.AddLineMulti($"• Metric baseplate input echo was converted twice resulting in very high values", , , , , 105)
        ' This returns With without parentheses.
        Return o.With
    End Function
    ''' <summary>
    ''' Builds the notes for release 5696.
    ''' </summary>
    Private Function Get5696() As ClsOutput_Collection
        ' This release has six notes.
        Dim o As New ClsOutput_Collection
        ' "Mar" is an abbreviation typed into the date string. It is not produced by formatting a
        ' date value.
        o.AddHdr(0, "5696", $"Version 5696", "Mar 28, 2024")
        o.AddBlank()
        ' The parentheses and the ampersand inside this note are literal characters.
        o.AddLineMulti($"• Redesign Supports (Baseplate & SupportChair) including improved layout, validation, and reporting", , , , , 105)
        o.AddLineMulti($"• Fixed issues with Baseplate/SupportChair preview image generation", , , , , 105)
        o.AddLineMulti($"• Fixed Baseplate Key Diagram not showing", , , , , 105)
        o.AddLineMulti($"• Fixed issues with AnchorBolt Pretension not working properly", , , , , 105)
        o.AddLineMulti($"• Improved report output", , , , , 105)
        o.AddLineMulti($"• Fixed AISC channel issue", , , , , 105)
        ' This release ends without a trailing blank.
        Return o.With
    End Function
    ''' <summary>
    ''' Builds the notes for release 5695. It is the last release without a trailing blank line.
    ''' </summary>
    Private Function Get5695() As ClsOutput_Collection
        ' Sixteen notes follow, more than in any other hand-built release.
        Dim o As New ClsOutput_Collection
        ' The date uses the same "Mar" abbreviation as Get5696.
        o.AddHdr(0, "5695", $"Version 5695", "Mar 22, 2024")
        o.AddBlank()
        o.AddLineMulti($"• Lifting Analysis validation for Tail Lower Dia wasn't checking to ensure it is greater than stack radius", , , , , 105)
        o.AddLineMulti($"• Fix the help in the Lifting Analysis", , , , , 105)
        o.AddLineMulti($"• Lift Weight summary was printing total weight twice", , , , , 105)
        o.AddLineMulti($"• ASCE 7-05 Wind header was printing twice", , , , , 105)
        ' The apostrophes in TMD's and 0's are ordinary characters inside the string.
        o.AddLineMulti($"• TMD's had all 0's in the Mode column", , , , , 105)
        ' The parenthetical remark is part of the note text.
        o.AddLineMulti($"• Fix unit conversion error for Moment when N*m selected (Display only, didn't affect value)", , , , , 105)
        o.AddLineMulti($"• Seismic Applied Loads caused problem with TOC, when unselected all output subsequent was not shown", , , , , 105)
        o.AddLineMulti($"• Shell properties not displaying values for OD and Thk", , , , , 105)
        o.AddLineMulti($"• Fix Structural Flange Text size and locations in graphic", , , , , 105)
        o.AddLineMulti($"• GuyLug standards fixed so that they would typically meet all validation criteria", , , , , 105)
        o.AddLineMulti($"• GuyLug standards for double guy lug were not pulling correct values, those were fixed and data was improved", , , , , 105)
        o.AddLineMulti($"• GuyLug validation was problematic and those issues were resolved", , , , , 105)
        o.AddLineMulti($"• The guy wire hardware (Spelter) was sometimes pulling the wrong data for small values of guy wire", , , , , 105)
        ' A version number quoted inside a note, here v5683, is text only. It does not link to
        ' that release's entry.
        o.AddLineMulti($"• Many lift extraction issues resolved for problems introduced starting in v5683", , , , , 105)
        o.AddLineMulti($"• Fix GuyLug Graphics issues", , , , , 105)
        o.AddLineMulti($"• Fix Various Lift Extraction issues", , , , , 105)
        ' This returns With without parentheses. After this, the next child added to retVal is
        ' Get5694's header, with no blank between them.
        Return o.With
    End Function
    ''' <summary>
    ''' Builds the notes for release 5694. From here down, most releases end with a blank line
    ''' before the next release header.
    ''' </summary>
    Private Function Get5694() As ClsOutput_Collection
        ' From this builder onward the sequence gains a trailing AddBlank.
        Dim o As New ClsOutput_Collection
        ' The date text here is zero-free and abbreviated ("Mar 15").
        o.AddHdr(0, "5694", $"Version 5694", "Mar 15, 2024")
        o.AddBlank()
        o.AddLineMulti($"• Structural Flange calculation was slow, speed improved", , , , , 105)
        o.AddLineMulti($"• Validation for guy lug was incorrect because it was hardware data was not being populated", , , , , 105)
        ' This trailing blank is what separates this release from the next release header in the
        ' combined history.
        o.AddBlank()
        ' With() is written with parentheses from here down. It behaves the same as the bare form
        ' above.
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5693.
    ''' </summary>
    Private Function Get5693() As ClsOutput_Collection
        ' This release has two notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5693", $"Version 5693", "Mar 13, 2024")
        o.AddBlank()
        o.AddLineMulti($"• Breach on Cone was still causing issues and not updating when changes made", , , , , 105)
        ' The parentheses and the ".." inside this note are literal text.
        o.AddLineMulti($"• Fix validation on Virtual stiffeners (Baseplate, structural flange, etc..) to be suppressed", , , , , 105)
        o.AddBlank()
        ' This release ends with a trailing blank and returns With().
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5692.
    ''' </summary>
    Private Function Get5692() As ClsOutput_Collection
        ' This release has three notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5692", $"Version 5692", "Mar 12, 2024")
        o.AddBlank()
        o.AddLineMulti($"• Nozzle tilted on Cone was very slow", , , , , 105)
        o.AddLineMulti($"• Euro Code for Wind with BS annex was not retaining Terrain value", , , , , 105)
        ' This is the last note before the trailing blank.
        o.AddLineMulti($"• Breach on cone with vertical stiffeners, the vertical stiffeners not following incline of cone", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5691.
    ''' </summary>
    Private Function Get5691() As ClsOutput_Collection
        ' This release has five notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5691", $"Version 5691", "Mar 7, 2024")
        o.AddBlank()
        o.AddLineMulti($"• Support Chair Standard Dimensions button wasn't working", , , , , 105)
        o.AddLineMulti($"• Lifting Extraction had problems", , , , , 105)
        ' This long note stays a single call and therefore a single entry.
        o.AddLineMulti($"• Make load combo's with vortex by default not show deflection since equiv static loads don't necessarily produce accurate deflections or deflections that are consistent with the deflections estiamted in the vortex shedding procedure", , , , , 105)
        o.AddLineMulti($"• When lifting analysis being performed do not show validation errors for Wind, Seismic or Fatigue since they are not relevant.", , , , , 105)
        o.AddLineMulti($"• Guy Lug fix validation bug", , , , , 105)
        o.AddBlank()
        ' This release returns after its trailing blank, like the other builders from Get5694
        ' down.
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5690.
    ''' </summary>
    Private Function Get5690() As ClsOutput_Collection
        ' This release has four notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5690", $"Version 5690", "Mar 5, 2024")
        o.AddBlank()
        o.AddLineMulti($"• Structural flange calculation slow, tried to improve speed", , , , , 105)
        o.AddLineMulti($"• Strakes not present error even when strakes were present", , , , , 105)
        o.AddLineMulti($"• Lift Analysis wasn't including cones", , , , , 105)
        o.AddLineMulti($"• Fix missing 3D button on Structural Flange window", , , , , 105)
        o.AddBlank()
        ' This is the same trailing-blank and With() ending as the releases above.
        Return o.With()
    End Function

    ''' <summary>
    ''' Builds the notes for release 5689.
    ''' </summary>
    Private Function Get5689() As ClsOutput_Collection
        ' This release has seven notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5689", $"Version 5689", "Mar 4, 2024")
        o.AddBlank()
        o.AddLineMulti($"• Vortex Shedding Summary clean up some units problems for deflection", , , , , 105)
        o.AddLineMulti($"• Vortex Shedding Summary add Equivalent Static or Fatigue Loads when applicable", , , , , 105)
        ' One long note can hold several sentences. They stay together as one entry.
        o.AddLineMulti($"• Vortex Shedding was choosing 'Worst case' by the one with highest deflection. Changed to use highest equivalent static or fatigue loads. Found cases where deflection was lower but equivalent forces were higher producing higher stresses.", , , , , 105)
        o.AddLineMulti($"• Fix Validation issues on Structural Flange, baseplate and guy lug throwing errors that weren't accurate", , , , , 105)
        o.AddLineMulti($"• Fix Baseplate issue where validation errors/warnings were displaying twice", , , , , 105)
        ' This is the sixth of seven notes.
        o.AddLineMulti($"• Fix issue where values couldn't be updated sometimes and strange validation errors and warnings", , , , , 105)
        o.AddLineMulti($"• When vortex device changed the details button directed to previous selection", , , , , 105)
        o.AddBlank()
        ' This release ends with a blank and With().
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5688.
    ''' </summary>
    Private Function Get5688() As ClsOutput_Collection
        ' This release has two notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5688", $"Version 5688", "Feb 26, 2024")
        o.AddBlank()
        ' The apostrophe in Flange's is an ordinary string character.
        o.AddLineMulti($"• Fix issue with Input of Structural Flange's Bolt Diameter", , , , , 105)
        o.AddLineMulti($"• Fix missing key diagrams for Baseplate versions", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5687. It has one note.
    ''' </summary>
    Private Function Get5687() As ClsOutput_Collection
        ' This release has a single note between the header blank and the trailing blank.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5687", $"Version 5687", "Feb 23, 2024")
        o.AddBlank()
        ' The >= here is part of the note text, not an operator.
        o.AddLineMulti($"• Fix input value errors on values >= 1000 getting reset", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5686.
    ''' </summary>
    Private Function Get5686() As ClsOutput_Collection
        ' This release has twelve notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5686", $"Version 5686", "Feb 22, 2024")
        o.AddBlank()
        o.AddLineMulti($"• Nozzle validation caught in infinite loop", , , , , 105)
        o.AddLineMulti($"• Stiffener Custom add ability to define what type of shape equations to be followed in AISC", , , , , 105)
        ' The version numbers in this note are text. Nothing resolves them to entries.
        o.AddLineMulti($"• Damping Criteria and Nozzle LoadTypes=Oper not being read from versions between v5678 and v5682", , , , , 105)
        o.AddLineMulti($"• Breach Analysis set up to show all Breach Analysis in TOC under one tree", , , , , 105)
        o.AddLineMulti($"• Nozzle Load Analysis set up to show all Nozzle Load Analysis in TOC under one tree", , , , , 105)
        o.AddLineMulti($"• Stiffening Ring property table needed to have a Total row at the bottom", , , , , 105)
        o.AddLineMulti($"• Stiffening Ring Property Summary cleaned up to show better nomenclature", , , , , 105)
        ' The factor and symbol in this note are text only.
        o.AddLineMulti($"• Stiffening Ring Static check for STS-21 wasn't using the 0.6 factor x qz", , , , , 105)
        ' The tolerance values quoted here are note text. The module uses no tolerance.
        o.AddLineMulti($"• Changed Elevation tolerance from 0.02 back to 0.1 ft to avoid instability issues with matrix", , , , , 105)
        o.AddLineMulti($"• Breach graphics fixed", , , , , 105)
        o.AddLineMulti($"• Breach bug found where worst case for a breach wasn't always being found", , , , , 105)
        o.AddLineMulti($"• Structural flange revised to give warning when Shear capacity is exceeded", , , , , 105)
        o.AddBlank()
        ' This release ends with a blank and With().
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5685.
    ''' </summary>
    Private Function Get5685() As ClsOutput_Collection
        ' This release has two notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5685", $"Version 5685", "Feb 21, 2024")
        o.AddBlank()
        ' The number 70 in this note is text, not a value used by the code.
        o.AddLineMulti($"• Structural Flange kept changing Weld Strength to 70 and general clean-up on Calculations", , , , , 105)
        o.AddLineMulti($"• Stack Geometry caused error when trying to add thickness", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5684.
    ''' </summary>
    Private Function Get5684() As ClsOutput_Collection
        ' This release has four notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5684", $"Version 5684", "Feb 17, 2024")
        o.AddBlank()
        o.AddLineMulti($"• Major Release that improved underlying code and organization", , , , , 105)
        ' The parenthetical phrase is part of the note text.
        o.AddLineMulti($"• When no stiffener at top of stack made riser tributary to the ring from above the distance from the ring to top (previously double that distance)", , , , , 105)
        o.AddLineMulti($"• When custom load combos are used and none are selected for stress checks, the program was throwing an error", , , , , 105)
        o.AddLineMulti($"• Structural flange calculations cleaned up to be more professional with equations displayed", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5683.
    ''' </summary>
    Private Function Get5683() As ClsOutput_Collection
        ' This release has two notes. The second keeps its trailing space inside the quotes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5683", $"Version 5683", "Feb 10, 2024")
        o.AddBlank()
        o.AddLineMulti($"• Fixed Analysis Failure when no Stress Load Combination exists", , , , , 105)
        ' The space before the closing quote is part of the string and is passed on as typed.
        o.AddLineMulti($"• Internal version that was never deployed. ", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5682.
    ''' </summary>
    Private Function Get5682() As ClsOutput_Collection
        ' This release has a single note.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5682", $"Version 5682", "Jan 25, 2024")
        o.AddBlank()
        o.AddLineMulti($"• When Plant Elevs specified, was only adjusting if metric units", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5681.
    ''' </summary>
    Private Function Get5681() As ClsOutput_Collection
        ' This release has four notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5681", $"Version 5681", "Jan 24, 2024")
        o.AddBlank()
        ' The > characters and the double space are part of the note text.
        o.AddLineMulti($"• ASCE 7 DisableSTS would automatically be true if Supports > 1.  Changed to use validation an throw an error when user doesn't check this option and Supports > 1", , , , , 105)
        o.AddLineMulti($"• IBC Seismic Added Tl to be saved with file", , , , , 105)
        o.AddLineMulti($"• Fix Report showing incorrect Top/Bottom Stack Elevation when Reference Elevations were used", , , , , 105)
        o.AddLineMulti($"• ASME STS-1 min thk and stiff ring table cleaned up and addressed round off errors.", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5680.
    ''' </summary>
    Private Function Get5680() As ClsOutput_Collection
        ' This release has two notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5680", $"Version 5680", "Jan 11, 2024")
        o.AddBlank()
        o.AddLineMulti($"• Fix Print Preview of 3D Model Error", , , , , 105)
        o.AddLineMulti($"• Fix StrucFlange Key Diagram logic for Gussets", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5679.
    ''' </summary>
    Private Function Get5679() As ClsOutput_Collection
        ' This release has five notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5679", $"Version 5679", "Jan 09, 2024")
        o.AddBlank()
        o.AddLineMulti($"• Fix Installation on ARM Platforms", , , , , 105)
        ' The apostrophe in Video's is an ordinary character inside the string.
        o.AddLineMulti($"• Fix Video's working in Help", , , , , 105)
        o.AddLineMulti($"• EN 1998-1 Horizonal Elastic Response Spectrum Table Correction between Tc and Td", , , , , 105)
        o.AddLineMulti($"• Add Seismic IBC24 in Support Summation", , , , , 105)
        ' Unit abbreviations here are text. No units are converted in this module.
        o.AddLineMulti($"• Fix External Loads Mbase mislabled as KFt when lbft", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5678.
    ''' </summary>
    Private Function Get5678() As ClsOutput_Collection
        ' This release has a single note.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5678", $"Version 5678", "Dec 18, 2023")
        o.AddBlank()
        o.AddLineMulti($"• Fix Table Width too wide on PDF", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5677.
    ''' </summary>
    Private Function Get5677() As ClsOutput_Collection
        ' This release has ten notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5677", $"Version 5677", "Dec 12, 2023")
        o.AddBlank()
        o.AddLineMulti($"• Fix Performance Related issues", , , , , 105)
        o.AddLineMulti($"• Speed improvements for New File, Save File, and Load File", , , , , 105)
        o.AddLineMulti($"• ASCE 7 Wind Exposure selected not updating", , , , , 105)
        o.AddLineMulti($"• Struc Shapes sorted in ascending order", , , , , 105)
        o.AddLineMulti($"• Baseplate damping pad washer needs to rotate based upon Straddle selection", , , , , 105)
        o.AddLineMulti($"• Wind NBR 6123 Fix Basis and conversion units", , , , , 105)
        ' The edition years and the factor in this note are text only.
        o.AddLineMulti($"• STS-1-16 the 0.6 factor shouldn't have been included in 2016 version (only 2021)", , , , , 105)
        o.AddLineMulti($"• Refractory fix validation when there is a floor specified", , , , , 105)
        o.AddLineMulti($"• Text size gets larger and larger after rebuild when there is a floor elevation", , , , , 105)
        o.AddLineMulti($"• Stiff Ring Unequal Leg doesn't retain Config of Leg Outside", , , , , 105)
        ' This trailing blank ends the ten-note release.
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5676.
    ''' </summary>
    Private Function Get5676() As ClsOutput_Collection
        ' This release has three notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5676", $"Version 5676", "Nov 22, 2023")
        o.AddBlank()
        o.AddLineMulti($"• Euro code Stress Nb was wrong units", , , , , 105)
        o.AddLineMulti($"• Ladder weight not updating and add column for total weight", , , , , 105)
        o.AddLineMulti($"• Add margin report setting", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5675.
    ''' </summary>
    Private Function Get5675() As ClsOutput_Collection
        ' This release has a single note.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5675", $"Version 5675", "Nov 7, 2023")
        o.AddBlank()
        o.AddLineMulti($"• Fix issues with printing models", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5674.
    ''' </summary>
    Private Function Get5674() As ClsOutput_Collection
        ' This release has thirteen notes, the most of any builder that ends with a trailing
        ' blank.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5674", $"Version 5674", "Oct 31, 2023")
        o.AddBlank()
        o.AddLineMulti($"• Loading time improved", , , , , 105)
        o.AddLineMulti($"• Lift analysis on Guyed stack crashed due to pretension not being populated", , , , , 105)
        o.AddLineMulti($"• Fix Vortex_Indian issue with deflection being calculated", , , , , 105)
        o.AddLineMulti($"• Fix STS 21 needing to get equivalent wind in ASCE 7-16", , , , , 105)
        ' This note is close in wording to an earlier one in the same release. Both are separate
        ' calls, so both appear.
        o.AddLineMulti($"• Fix Lift on Guyed stack produces error due to pretension not being calculated until Std analysis performed", , , , , 105)
        o.AddLineMulti($"• Fix TMD Fix IsChain values not being retained", , , , , 105)
        o.AddLineMulti($"• Fix Baseplate AISC max and min fillet weld checks", , , , , 105)
        o.AddLineMulti($"• Fix Validation on Conical sections at very bottom of stack", , , , , 105)
        ' The standard names and editions here are text.
        o.AddLineMulti($"• Add Seismic per IBC 2024/ASCE 7-22, and make improvements to older Seismic IBC calculations", , , , , 105)
        o.AddLineMulti($"• Fix incorrect metric report values on some Metric only standards", , , , , 105)
        o.AddLineMulti($"• When a group arrangement is ran, application will check Single & Group and find worst case", , , , , 105)
        o.AddLineMulti($"• Fix problems found with Indian code for Vortex Shedding deflection", , , , , 105)
        o.AddLineMulti($"• Breach Vertical Stiffener Tee option had some zeros in AISC checks", , , , , 105)
        ' This trailing blank follows the thirteenth note.
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5673.
    ''' </summary>
    Private Function Get5673() As ClsOutput_Collection
        ' The date text uses the abbreviation "Sept", kept as typed.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5673", $"Version 5673", "Sept 22, 2023")
        o.AddBlank()
        o.AddLineMulti($"• Vortex STS-1 fix Breqd calculation which wasn't being displayed", , , , , 105)
        o.AddLineMulti($"• Perform some cleanup for CICIND10 Stress", , , , , 105)
        ' This note reads "premature" as typed. The text passes through unchanged.
        o.AddLineMulti($"• Indian & Indian2016 Wind/Vortex was causing analysis to end premature", , , , , 105)
        o.AddLineMulti($"• Fixed ISO13750 error in checking the critical wind speed per H.4.3", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5672.
    ''' </summary>
    Private Function Get5672() As ClsOutput_Collection
        ' This release has nine notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5672", $"Version 5672", "Sept 11, 2023")
        o.AddBlank()
        o.AddLineMulti($"• Fix Missing Breach and Nozzle Graphics", , , , , 105)
        o.AddLineMulti($"• Fix IS 1893-2015 Seismic Spectral Response not saving issue", , , , , 105)
        o.AddLineMulti($"• Fix NullReferenceException errors", , , , , 105)
        o.AddLineMulti($"• Fix Analysis Settings missing Validation errors and warnings", , , , , 105)
        o.AddLineMulti($"• Improved Report Buttons Layout", , , , , 105)
        o.AddLineMulti($"• Improved Combined Analysis and Lift Analysis Window", , , , , 105)
        o.AddLineMulti($"• Don't show nozzle summary when no nozzles entered", , , , , 105)
        o.AddLineMulti($"• Don't show nozzle load summary when no nozzle loads entered", , , , , 105)
        o.AddLineMulti($"• Fixed STS-21 vortex which was using ASCE 7-05 instead of ASCE 7-16 wind", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5671.
    ''' </summary>
    Private Function Get5671() As ClsOutput_Collection
        ' This release has three notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5671", $"Version 5671", "Aug 29, 2023")
        o.AddBlank()
        o.AddLineMulti($"• Fix issue with Topographic Factor not saving", , , , , 105)
        o.AddLineMulti($"• Add Plastic Section Modulus calculation for Breach stiffeners when Non-AISC shape selected", , , , , 105)
        o.AddLineMulti($"• Fix problem with Cones at bottom of stack.", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5670.
    ''' </summary>
    Private Function Get5670() As ClsOutput_Collection
        ' This release has twelve notes. Its date string matches the one in Get5669, and that is
        ' allowed.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5670", $"Version 5670", "Aug 21, 2023")
        o.AddBlank()
        o.AddLineMulti($"• Improve DampPad Validation", , , , , 105)
        o.AddLineMulti($"• Fix Structure Flange Unit type issue", , , , , 105)
        o.AddLineMulti($"• Fix Vortex STS16 WorstCase Error", , , , , 105)
        o.AddLineMulti($"• Fix Fa Class E Type Error", , , , , 105)
        o.AddLineMulti($"• Fix Stack Radius Error", , , , , 105)
        o.AddLineMulti($"• Fix Analysis Table Note Errors", , , , , 105)
        ' This is one of twelve separate entries in this release.
        o.AddLineMulti($"• Structural Flange correct gusset calculation which showed very high stress ratios", , , , , 105)
        o.AddLineMulti($"• NBCC 15 show Vref for English units only when metric shown, currently showing twice", , , , , 105)
        o.AddLineMulti($"• Revise Nozzle Loads to include in Weight summaries the Vertical component", , , , , 105)
        o.AddLineMulti($"• Revise Nozzle loads to echo load transformations in input, and fix some problems with Moment @ Base calculations", , , , , 105)
        o.AddLineMulti($"• Fix Help Flare Tip Error Message", , , , , 105)
        o.AddLineMulti($"• Fix bug with adding custom stiffener", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5669.
    ''' </summary>
    Private Function Get5669() As ClsOutput_Collection
        ' This release has two notes and the same date text as Get5670.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5669", $"Version 5669", "Aug 21, 2023")
        o.AddBlank()
        o.AddLineMulti($"• Fix Misc Analysis Errors", , , , , 105)
        ' The > and the stress value in this note are text.
        o.AddLineMulti($"• Increase validation limit for custom material yield stress to be higher, since bolts often have yield stress> 75 ksi.", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5668.
    ''' </summary>
    Private Function Get5668() As ClsOutput_Collection
        ' This release has six notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5668", $"Version 5668", "Aug 20, 2023")
        o.AddBlank()
        o.AddLineMulti($"• New option to add a Floor/Head to a stack", , , , , 105)
        o.AddLineMulti($"• Fix graphical issue when vertical or circumferential stiffener when it passes through a breach", , , , , 105)
        o.AddLineMulti($"• Nozzle Loads were always treated as local coordinates, even if global is selected", , , , , 105)
        ' The # in "150#" is an ordinary character inside the string.
        o.AddLineMulti($"• Flange thickness for ANSI B16.5 150# 6 inch was incorrect", , , , , 105)
        o.AddLineMulti($"• Add vertical load for nozzle loads to overall analysis", , , , , 105)
        o.AddLineMulti($"• Report settings improvements to add and remove a header/footer.", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5667.
    ''' </summary>
    Private Function Get5667() As ClsOutput_Collection
        ' This release has a single note.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5667", $"Version 5667", "Aug 13, 2023")
        o.AddBlank()
        o.AddLineMulti($"• Fix Crashing Issue with Modifying Load Combinations", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5666.
    ''' </summary>
    Private Function Get5666() As ClsOutput_Collection
        ' The date text here uses the full month name "August".
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5666", $"Version 5666", "August 9, 2023")
        o.AddBlank()
        o.AddLineMulti($"• Fix Crashing issue when modifying Design Codes", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5665. It holds a note with lettered sub-items.
    ''' </summary>
    Private Function Get5665() As ClsOutput_Collection
        ' This release has seven calls: five bullets and two lettered sub-items.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5665", $"Version 5665", "August 8, 2023")
        o.AddBlank()
        ' This bullet ends with a colon to introduce the lettered items that follow it.
        o.AddLineMulti($"• Vortex for Euro code rewritten to improve output and make the calculations clearer. In the process addressed a couple of issues:", , , , , 105)
        ' Sub-items start with two spaces and a letter instead of a bullet, so they read as
        ' part of the bullet above. Keep that prefix when adding another.
        o.AddLineMulti($"  a) Simplified (Approach 2) used a Velocity too high for Calculating Reynolds number, which gave higher deflections.", , , , , 105)
        ' This is the second sub-item, with the same two-space and letter prefix as the first.
        o.AddLineMulti($"  b) When multiple correlation lengths being considered (Approach 1), the worst case wasn't always being considered for the fatigue analysis.", , , , , 105)
        o.AddLineMulti($"• Fix Issues with Seismic Weight Summary and incorrect force units when Metric is selected", , , , , 105)
        o.AddLineMulti($"• Fix Dimensions of Brazilian IBeam's and Tee's made from split IBeam's", , , , , 105)
        o.AddLineMulti($"• Improvements to output formatting and clarity of Indian code for Wind, Seismic and Stress", , , , , 105)
        o.AddLineMulti($"• Improvements to output formatting for NBCC Wind", , , , , 105)
        ' The ° and the bracketed metric value rely on the file encoding noted near the top of the
        ' history.
        o.AddLineMulti($"• Display an Error when a damping pad is selected and temperature is > 200 °F [93 °C]", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5664.
    ''' </summary>
    Private Function Get5664() As ClsOutput_Collection
        ' This release has two notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5664", $"Version 5664", "July 20, 2023")
        o.AddBlank()
        o.AddLineMulti($"• Clean up output formatting for Stress using Euro Code", , , , , 105)
        o.AddLineMulti($"• Clean up output formatting for Wind using Indian Code", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5663.
    ''' </summary>
    Private Function Get5663() As ClsOutput_Collection
        ' This release has seventeen calls between the header blank and the trailing blank.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5663", $"Version 5663", "July 17, 2023")
        o.AddBlank()
        o.AddLineMulti($"• Fix and Improve Shell Properties Screen", , , , , 105)
        o.AddLineMulti($"• Fix Mz incorrectly labeled as Fz in the Support Restraint Entry", , , , , 105)
        o.AddLineMulti($"• Update Symmetrical Deadmen Screen to clarify Elevation reference", , , , , 105)
        o.AddLineMulti($"• Fix Validation issues on Guy Wire and Deadmen Screen", , , , , 105)
        o.AddLineMulti($"• Add Validation Error for missing Materials", , , , , 105)
        o.AddLineMulti($"• Improve Validation and Messaging for Analysis", , , , , 105)
        o.AddLineMulti($"• Improve 3D Graphics for FEA Supports, shows double arrow when fixed", , , , , 105)
        o.AddLineMulti($"• Fix Euro Seismic Shape visibility for Custom shape", , , , , 105)
        o.AddLineMulti($"• Improve Help and Tooltips for Design Codes and Euro EQ", , , , , 105)
        o.AddLineMulti($"• Fix STS Allowable Force Hot Properties Issues", , , , , 105)
        o.AddLineMulti($"• Fix export report tables to Excel error", , , , , 105)
        o.AddLineMulti($"• ASCE 7 Wind improve output formatting and notation", , , , , 105)
        o.AddLineMulti($"• STS Vortex and Stress calculations to improve formatting and notation", , , , , 105)
        o.AddLineMulti($"• With STS loads a redundant D+V case was being added", , , , , 105)
        o.AddLineMulti($"• BS4076 fix some of the units and formatting on tables", , , , , 105)
        ' The elevation value in this note is text only.
        o.AddLineMulti($"• Fix issue where elevation at 0.05 ft being added every time.", , , , , 105)
        o.AddLineMulti($"• Update graphics library (Eyeshot 2023)", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5662.
    ''' </summary>
    Private Function Get5662() As ClsOutput_Collection
        ' This release has thirteen notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5662", $"Version 5662", "June 26, 2023")
        o.AddBlank()
        o.AddLineMulti($"• NBCC 15 & 20 EQ revised to include detailed analysis method following response spectrum", , , , , 105)
        o.AddLineMulti($"• CICIND 2010, fixed some errors in Fatigue that caused it not to produce any values", , , , , 105)
        o.AddLineMulti($"• CICIND 2010, Fatigue and Wind refactored to use subscript, greek letters and improve output", , , , , 105)
        ' The double space inside this note is kept as typed.
        o.AddLineMulti($"• CICIND 2010 Vortex Full formulations, found that when Kao_z is not intersecting the curve that we can ignore vortex shedding.  Previously we just offered a warning.", , , , , 105)
        o.AddLineMulti($"• Fixed Stiffener FlatSpacing validation issue when qty = 1", , , , , 105)
        o.AddLineMulti($"• Fixed No Reinforcement Breach invalid failure error", , , , , 105)
        o.AddLineMulti($"• Fix Invalid Material properties always 0 when importing old files issue", , , , , 105)
        o.AddLineMulti($"• Fix Report a Bug unable to send error", , , , , 105)
        o.AddLineMulti($"• Fix Various Report formatting issues", , , , , 105)
        o.AddLineMulti($"• Fix Scientific Notation Data Entry issues", , , , , 105)
        o.AddLineMulti($"• Update Analysis Window", , , , , 105)
        o.AddLineMulti($"• Fix PDF Report formatting issues", , , , , 105)
        o.AddLineMulti($"• Fix Shell Properties Window formatting Superscript issues", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the entry for release 5661, which holds only a single note.
    ''' </summary>
    Private Function Get5661() As ClsOutput_Collection
        ' The date argument is an empty string for this release.
        Dim o As New ClsOutput_Collection
        ' The number still appears twice, as in the dated releases.
        o.AddHdr(0, "5661", $"Version 5661", "")
        o.AddBlank()
        o.AddLineMulti($"• This version was never published, used internally only", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5660.
    ''' </summary>
    Private Function Get5660() As ClsOutput_Collection
        ' This release has three notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5660", $"Version 5660", "June 13, 2023")
        o.AddBlank()
        o.AddLineMulti($"• NBCC EQ Simplified checks needed to be documented to be clearer to understand", , , , , 105)
        ' The version reference v5659 is plain text.
        o.AddLineMulti($"• STS Allowable stress bug introduced in v5659, that used Cold Allowable Stresses in place of Hot", , , , , 105)
        o.AddLineMulti($"• Customized codes with ASCE 7 wind will allow the loads to be applied per STS if STS is the stress code", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5659. It is the only hand-built release with a sub-heading.
    ''' </summary>
    Private Function Get5659() As ClsOutput_Collection
        ' This release's first note is followed by a blank before the sub-heading.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5659", $"Version 5659", "June 6, 2023")
        o.AddBlank()
        o.AddLineMulti($"• Fix AISC 360-16 issue", , , , , 105)
        ' This blank separates the single top note from the sub-heading below it.
        o.AddBlank()
        ' A level-1 header inside a release starts a sub-list under the level-0 release
        ' header. No blank line follows it, so its bullets sit directly beneath it.
        o.AddHdr(1, $"New Report Functionality", $"New Report Functionality")
        ' These eight bullets belong under the level-1 sub-heading because they follow it
        ' directly.
        o.AddLineMulti($"• Export Tables to Excel", , , , , 105)
        o.AddLineMulti($"• Custom Report Header", , , , , 105)
        o.AddLineMulti($"• Custom Report Footer", , , , , 105)
        o.AddLineMulti($"• Improved Formatting", , , , , 105)
        o.AddLineMulti($"• Reduced File Sizes", , , , , 105)
        o.AddLineMulti($"• Improved performance and responsiveness", , , , , 105)
        o.AddLineMulti($"• Copy to Clipboard Capabilities", , , , , 105)
        o.AddLineMulti($"• Single window preview", , , , , 105)
        ' This trailing blank closes both the sub-list and the release.
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5658.
    ''' </summary>
    Private Function Get5658() As ClsOutput_Collection
        ' An empty date string is passed here and in every older builder.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5658", $"Version 5658", "")
        o.AddBlank()
        o.AddLineMulti($"• Live load not applied when added through General Attachment", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5657.
    ''' </summary>
    Private Function Get5657() As ClsOutput_Collection
        ' This release has four notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5657", $"Version 5657", "")
        o.AddBlank()
        o.AddLineMulti($"• Nozzle description blank threw error", , , , , 105)
        o.AddLineMulti($"• Live Load for platform was utilizing dead load", , , , , 105)
        o.AddLineMulti($"• ASCE 7 fix units for Terrain exposure constants to handle metric", , , , , 105)
        o.AddLineMulti($"• Baseplate single plate with gussets using wrong moments for Tension check", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5656.
    ''' </summary>
    Private Function Get5656() As ClsOutput_Collection
        ' This release has two notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5656", $"Version 5656", "")
        o.AddBlank()
        o.AddLineMulti($"• Fix bug with Masses used in Dynamic Analysis", , , , , 105)
        o.AddLineMulti($"• Error occurred when nozzle description was blank", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5655.
    ''' </summary>
    Private Function Get5655() As ClsOutput_Collection
        ' This release has three notes. The single quotes around custom are literal.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5655", $"Version 5655", "")
        o.AddBlank()
        o.AddLineMulti($"• Euro Wind fix units for Zbase", , , , , 105)
        o.AddLineMulti($"• Guy wires end connection 'custom' efficiency wasn't being used.", , , , , 105)
        o.AddLineMulti($"• Clean up issues found with calculation reports", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5654.
    ''' </summary>
    Private Function Get5654() As ClsOutput_Collection
        ' This release has six notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5654", $"Version 5654", "")
        o.AddBlank()
        o.AddLineMulti($"• Euro Wind add National Annex for BS with curve data integrated", , , , , 105)
        o.AddLineMulti($"• Stiffening Rings needed to be in descending order, somewhere that functionality was broke", , , , , 105)
        o.AddLineMulti($"• Fix some validation issues with stiffening rings created from structural flanges", , , , , 105)
        o.AddLineMulti($"• Euro Vortex clean up some equations for the damping", , , , , 105)
        o.AddLineMulti($"• Vzm in Euro wind was being displayed incorrectly.", , , , , 105)
        o.AddLineMulti($"• Strake weight minor correction, add value to description column", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5653.
    ''' </summary>
    Private Function Get5653() As ClsOutput_Collection
        ' This release has five notes. The apostrophe in "it's" is an ordinary character inside
        ' the string.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5653", $"Version 5653", "")
        o.AddBlank()
        o.AddLineMulti($"• Baseplate single fix gusset top flat dimension location", , , , , 105)
        o.AddLineMulti($"• Fix issue when platform is located partially above top of stack", , , , , 105)
        o.AddLineMulti($"• Fix Breach angle stiffener returning zero thickness", , , , , 105)
        o.AddLineMulti($"• Fix issues with importing BribeLor file into BribeLor, Wt and COG being lost", , , , , 105)
        o.AddLineMulti($"• Fix problem where flange at top of stack and it's showing top rather than bottom section", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5652.
    ''' </summary>
    Private Function Get5652() As ClsOutput_Collection
        ' This release has nine notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5652", $"Version 5652", "")
        o.AddBlank()
        o.AddLineMulti($"• Weight calculations were revised to be more consistent, most of changes behind the scenes.", , , , , 105)
        o.AddLineMulti($"• Vortex shedding analysis was incorrectly considering live load", , , , , 105)
        o.AddLineMulti($"• When no stiffening ring at top, the Lsr should have been 2x length and that wasn't always working", , , , , 105)
        o.AddLineMulti($"• Fix units problem with Euro vortex and fatigue for Zcr and H", , , , , 105)
        o.AddLineMulti($"• Nozzle loads should have been using local transformation of loads for WRC analysis", , , , , 105)
        o.AddLineMulti($"• Breach had an issue when no circumferential stiffening rings entered", , , , , 105)
        ' Each sentence stays in one entry because it is one string.
        o.AddLineMulti($"• Euro Vortex Approach 1 didn't find nodes and anti-nodes properly, it looked at deadmen too.", , , , , 105)
        o.AddLineMulti($"• Live Load fixed due to the recent weight changes", , , , , 105)
        o.AddLineMulti($"• Euro fix units problems with Zcr and H", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5651.
    ''' </summary>
    Private Function Get5651() As ClsOutput_Collection
        ' This release has a single note.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5651", $"Version 5651", "")
        o.AddBlank()
        o.AddLineMulti($"• Fix issue with Breach when no vertical stiffener specified", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5650.
    ''' </summary>
    Private Function Get5650() As ClsOutput_Collection
        ' This release has a single note.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5650", $"Version 5650", "")
        o.AddBlank()
        o.AddLineMulti($"• Fixed problem with missing report sections or print / Save.", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5649.
    ''' </summary>
    Private Function Get5649() As ClsOutput_Collection
        ' This release has two notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5649", $"Version 5649", "")
        o.AddBlank()
        o.AddLineMulti($"• Fixed problem introduced in v5648 with wrong dead load being applied.", , , , , 105)
        o.AddLineMulti($"• Correct problem with some output being omitted from final output when selected in TOC", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5648.
    ''' </summary>
    Private Function Get5648() As ClsOutput_Collection
        ' This release has two notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5648", $"Version 5648", "")
        o.AddBlank()
        o.AddLineMulti($"• ASME STS-1 Controlling Case was blank in Worst Stress Summary", , , , , 105)
        o.AddLineMulti($"• External loads that were not Dead load were not included in input echo", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5647.
    ''' </summary>
    Private Function Get5647() As ClsOutput_Collection
        ' This release has three notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5647", $"Version 5647", "")
        o.AddBlank()
        o.AddLineMulti($"• Corrections to IS 6533 Lining load case", , , , , 105)
        o.AddLineMulti($"• Table formatting changes", , , , , 105)
        o.AddLineMulti($"• Jacket weight bug that didn't apply to riser sections correctly, introduced in recent release.", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5646.
    ''' </summary>
    Private Function Get5646() As ClsOutput_Collection
        ' This release has four notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5646", $"Version 5646", "")
        o.AddBlank()
        o.AddLineMulti($"• Correct Main stack graphic when stiffening ring Inside of stack", , , , , 105)
        o.AddLineMulti($"• Add option for Vertical Stiffener to be inside of stack", , , , , 105)
        o.AddLineMulti($"• Fix bug where Breach Circumferential stiffeners were not being treated as stiffening rings", , , , , 105)
        ' The comparison and the factor in this note are text.
        o.AddLineMulti($"• STS Vortex when all modes indicate no vortex check required due to Vc > 1.2*Vzm then display message and no additional analysis needs to be done", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5645.
    ''' </summary>
    Private Function Get5645() As ClsOutput_Collection
        ' This release has two notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5645", $"Version 5645", "")
        o.AddBlank()
        o.AddLineMulti($"• Fix bug where v5643 files opened wouldn't recognize stiffening rings", , , , , 105)
        o.AddLineMulti($"• Make Indian code (IS 6533) use Lining as a separate load case outside of dead load", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5644.
    ''' </summary>
    Private Function Get5644() As ClsOutput_Collection
        ' This release has seven notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5644", $"Version 5644", "")
        o.AddBlank()
        o.AddLineMulti($"• Correction to Euro wind which was always using Clat from the National Annex for BS", , , , , 105)
        o.AddLineMulti($"• Clean up output for Euro Wind to use greek letters, subscripts and superscripts", , , , , 105)
        o.AddLineMulti($"• Re-design stiffener form to be more stable and user friendly", , , , , 105)
        o.AddLineMulti($"• Add ability to define a custom stiffener using rectangles", , , , , 105)
        ' The unit values inside the brackets are note text only. Nothing in this module uses
        ' them.
        o.AddLineMulti($"• Minimum element size of 0.1 ft [0.03048 m] was decreased to 0.02 ft [0.0061 m]. This will have minor impact to some calculations, but gives more accuracy when elevations are close together on input since they no longer need to be consolidated to every 0.1 ft but now can be 0.02 ft.", , , , , 105)
        ' This is one of two consecutive notes about cones. They are two separate entries.
        o.AddLineMulti($"• Allow a conical transition to be used at the very top of the stack.", , , , , 105)
        o.AddLineMulti($"• Allow conical transition to be added to the very bottom of the stack.", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5643.
    ''' </summary>
    Private Function Get5643() As ClsOutput_Collection
        ' This release has a single note.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5643", $"Version 5643", "")
        o.AddBlank()
        o.AddLineMulti($"• Fix cloning issue with ASME STS-1-2021 which was throwing an error", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5642.
    ''' </summary>
    Private Function Get5642() As ClsOutput_Collection
        ' This release has ten notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5642", $"Version 5642", "")
        o.AddBlank()
        o.AddLineMulti($"• Add lines around all tables in output to improve formatting and appearance", , , , , 105)
        o.AddLineMulti($"• Completely revamped Material Properties Master control to be more reliable and easy to use.", , , , , 105)
        o.AddLineMulti($"• Added properties for A572 to database", , , , , 105)
        o.AddLineMulti($"• Added properties for A992 to database", , , , , 105)
        o.AddLineMulti($"• Piping shape factors weren't being calculated correctly when ASCE 7-16 and ASCE 7-22 selected, used 1.2 always", , , , , 105)
        o.AddLineMulti($"• Changed cone tensile stress to use that from Material Properties entry, it was previously using 3.5*Allow Tensile which was a remnant of older basis when tensile wasn't part of material property entry.", , , , , 105)
        o.AddLineMulti($"• Fixed Indian code unit problems with displayed values in output.", , , , , 105)
        ' The single quotes around Ie are literal.
        o.AddLineMulti($"• Indian code fixed some types in displayed formulas 'Ie'", , , , , 105)
        o.AddLineMulti($"• Removed 'Unobtanium' which was added for testing, and had been around for a long time and couldn't be deleted.", , , , , 105)
        ' This long note remains one entry.
        o.AddLineMulti($"• Removed all cold temperature references (Brittle fracture) from material database, because it seemed unrealistic that we could ever add this consideration given the international customer base and inconsistency in the way this is handled around the world.", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5641. Unlike the other releases, it puts a blank line after
    ''' every note, so its notes are spaced further apart.
    ''' </summary>
    Private Function Get5641() As ClsOutput_Collection
        ' This release has three notes, with a blank after each.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5641", $"Version 5641", "")
        o.AddBlank()
        ' The single quotes inside this note are literal characters.
        o.AddLineMulti($"• Fix problem when Editing values - 'DeferRefresh' is not allowed", , , , , 105)
        o.AddBlank()
        ' The > is part of the note text.
        o.AddLineMulti($"• Fix Report display problem when modes > 7", , , , , 105)
        o.AddBlank()
        o.AddLineMulti($"• Fix invalid Lsr Value returned as 0", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5640.
    ''' </summary>
    Private Function Get5640() As ClsOutput_Collection
        ' This release has five notes in two groups.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5640", $"Version 5640", "")
        o.AddBlank()
        o.AddLineMulti($"• Fix issue with Breach, when Section Properties method selected vertical stiffeners were only considered in breach region for global stack section properties.", , , , , 105)
        o.AddLineMulti($"• Add structural flange option to use Angle", , , , , 105)
        ' The double space in this note is kept as typed.
        o.AddLineMulti($"• Fix ASME B16.5 Flange thickness values  which were based upon old version of standard and were slightly un-conservative.", , , , , 105)
        ' This blank line splits the notes into two groups. Removing it joins them into one
        ' list.
        o.AddBlank()
        o.AddLineMulti($"• Fix problem when saving a guy wire with metric diameter specified", , , , , 105)
        o.AddLineMulti($"• File New wasn't clearing Stack Dimensions", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5639.
    ''' </summary>
    Private Function Get5639() As ClsOutput_Collection
        ' This release has three notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5639", $"Version 5639", "")
        o.AddBlank()
        o.AddLineMulti($"• Fix problem with Stiffeners (Channel and IBeam) in certain configurations where Stack OD wasn't needed.", , , , , 105)
        o.AddLineMulti($"• Fix issue where stiffening ring input sometimes threw error when creating a new file from scratch.", , , , , 105)
        o.AddLineMulti($"• Fix problem with Fy Hot that was introduced with reduction for Euro using proportional limit.", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5638.
    ''' </summary>
    Private Function Get5638() As ClsOutput_Collection
        ' This release has three notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5638", $"Version 5638", "")
        o.AddBlank()
        o.AddLineMulti($"• Fixed security issue when there is no license present for a new user.", , , , , 105)
        o.AddLineMulti($"• Fix mistake on Baseplate where weld strength validation warning put on weld size.", , , , , 105)
        o.AddLineMulti($"• Make Euro reduction in properties use proportional limit default, and yield reduction a special option.", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5637.
    ''' </summary>
    Private Function Get5637() As ClsOutput_Collection
        ' This release has a single note.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5637", $"Version 5637", "")
        o.AddBlank()
        o.AddLineMulti($"• Fix Validation problem with Structural Lug Chair standard option", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5636.
    ''' </summary>
    Private Function Get5636() As ClsOutput_Collection
        ' This release has ten notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5636", $"Version 5636", "")
        o.AddBlank()
        o.AddLineMulti($"• Update Euro Stress equations to match latest per EN 1993-1-6:2007+A1:2017.  Revised Ax, Bx, nx, Dwk (same basic equation, just reorganized)", , , , , 105)
        o.AddLineMulti($"• Fix Guy Lug single to include reinforcement band even if Rs is zero", , , , , 105)
        ' The <= here is part of the note text.
        o.AddLineMulti($"• IBC 2012 and IBC 2021 Seismic corrected Vertical load consideration to consider special case when Sds <= 0.125 and Improved format of output.", , , , , 105)
        o.AddLineMulti($"• In ASCE 7 change from 'Structural Category' to 'Risk Category' to be consistent with standard", , , , , 105)
        o.AddLineMulti($"• Fix some problems in Support Lug Chair graphic, Top OD wrong and didn't locate bolt holes.", , , , , 105)
        o.AddLineMulti($"• Seismic per IBC 12/15/18/21 adds warning to use R = 2 for self supported and R = 3 for guyed stack.", , , , , 105)
        o.AddLineMulti($"• Added ability to specify a corrosion allowance on a stiffener", , , , , 105)
        o.AddLineMulti($"• Added an option to allow Euro code to use method from EN 1993-1-2 Table 3.1 for elevated material properties", , , , , 105)
        o.AddLineMulti($"• Fixed some bugs in the Support Lug Chair standard dimensions option", , , , , 105)
        o.AddLineMulti($"• Improved the documentation in the breach analysis for cylinder buckling to make it clearer as to the methodology.", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5635.
    ''' </summary>
    Private Function Get5635() As ClsOutput_Collection
        ' This release has nine notes. The single quotes in the first note are literal.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5635", $"Version 5635", "")
        o.AddBlank()
        o.AddLineMulti($"• Changed references to Crosby Hardware to indicate 'Or Equivalent'", , , , , 105)
        o.AddLineMulti($"• Guy Lug added option to allow user to manually enter the hardware dimensions, for cases where Crosby isn't being utilized.", , , , , 105)
        o.AddLineMulti($"• Added options for Structural Flange and Baseplate to allow bolts to be able to Straddle Centerlines. This doesn't impact any calculations, only the graphical representation of those components.", , , , , 105)
        o.AddLineMulti($"• Revised the guy wire cable selection window to be more stable and flexible, especially when a custom cable is being defined.", , , , , 105)
        o.AddLineMulti($"• Baseplate fix graphic to not show washer details when no washer is selected.", , , , , 105)
        o.AddLineMulti($"• Fix print option to use printer selected, rather than always going to default printer.", , , , , 105)
        o.AddLineMulti($"• Fix problem with printing GuyLug form.", , , , , 105)
        o.AddLineMulti($"• Update some references that were indicating ASME STS-1-2016 rather than ASME STS-1-2021", , , , , 105)
        ' The stress values in this note are text only.
        o.AddLineMulti($"• Add warning that when ASME STS-1 is selected, weld tensile stress is typically 70ksi rather than 60 ksi.", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5634.
    ''' </summary>
    Private Function Get5634() As ClsOutput_Collection
        ' This release has five notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5634", $"Version 5634", "")
        o.AddBlank()
        o.AddLineMulti($"• Manual Wind had a problem where Pressure used for Stiffeners wasn't being set", , , , , 105)
        ' This note keeps a trailing space before its closing quote.
        o.AddLineMulti($"• Euro Vortex check for Approach 2 was using Vc>1.2*Vzcr rather than Vc > 1.2*Vzm ", , , , , 105)
        o.AddLineMulti($"• Euro Wind correct units being displayed for pressure", , , , , 105)
        o.AddLineMulti($"• Euro Wind correct reference Figure for pl", , , , , 105)
        o.AddLineMulti($"• Corrected Thickness of Flanges for ASME B16.47 Series B, was using blind thickness rather than RFWN.", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5633.
    ''' </summary>
    Private Function Get5633() As ClsOutput_Collection
        ' This release has two notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5633", $"Version 5633", "")
        o.AddBlank()
        o.AddLineMulti($"• Stack Geometry header was missing", , , , , 105)
        o.AddLineMulti($"• Euro Vortex Average Diameter was being displayed wrong in output (Unit conversion issue), but internally value was correct.", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5632.
    ''' </summary>
    Private Function Get5632() As ClsOutput_Collection
        ' This release has two notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5632", $"Version 5632", "")
        o.AddBlank()
        o.AddLineMulti($"• Fix some formatting issues with output file", , , , , 105)
        o.AddLineMulti($"• Corrected bugs with the way that the Riser Ls was calculated, renamed to Lsr so that it would not be confused with the Ls that is the length of riser tributary to a stiffening ring.", , , , , 105)
        o.AddBlank()
        Return o.With()
    End Function
    ''' <summary>
    ''' Builds the notes for release 5631, the oldest release in the history. It is added last,
    ''' so it appears at the end of the section.
    ''' </summary>
    Private Function Get5631() As ClsOutput_Collection
        ' This is the last builder in the history, with eight notes.
        Dim o As New ClsOutput_Collection
        o.AddHdr(0, "5631", $"Version 5631", "")
        o.AddBlank()
        o.AddLineMulti($"• Some improvements make in output formatting, such as the tables", , , , , 105)
        o.AddLineMulti($"• Implemented new method to save output as PDF, which is more reliable", , , , , 105)
        o.AddLineMulti($"• Correction to Breach Vertical stiffener checks when member was an International shape", , , , , 105)
        o.AddLineMulti($"• Fix ability to change air density, and NBCC analysis used inconsistent values", , , , , 105)
        o.AddLineMulti($"• Fix input echo of baseplate TOC entry", , , , , 105)
        o.AddLineMulti($"• Fixed warning when # of supports > 1 and STS wind load method is not disabled", , , , , 105)
        o.AddLineMulti($"• Refractory weights for nozzle showing as NaN", , , , , 105)
        o.AddLineMulti($"• BS En 1993-3-2 incorrectly showed ASD analysis when it was actually using Limit states", , , , , 105)
        ' This final blank ends the whole history section, because nothing is added after this
        ' release.
        o.AddBlank()
        Return o.With()
    End Function

End Module
