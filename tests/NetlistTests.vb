''' <summary>
''' Drives the netlist report procedures end to end and checks the text they write. Report saves a
''' design to a temporary file, sets the option globals and clears exittypeval. It then calls the
''' procedures in a fixed order for each net and each pin, reads the report back split on CRLF, and
''' deletes both files. The facts check the title block columns, numbering under sorting, blanked
''' grid pins, truncation warnings and failing initialisation.
''' </summary>
Public Class NetlistTests
    Private Const TwoNets As String =
        "TitleString Test Board" & vbLf & "DateString 2026-01-02" & vbLf & "Revision C" & vbLf &
        "DocumentNumber D-7" & vbLf & "Organization Org" & vbLf & "# comment" & vbLf & vbLf &
        "PART U1 7400" & vbLf & "PART U2 BGA64 CoreMod" & vbLf &
        "NET L VCC" & vbLf & "PIN U1 14 VCC 7" & vbLf & "NET N" & vbLf & "PIN U2 12 OUT 2" & vbLf

    ''' <summary>
    ''' Runs the design through the procedures in the order Main_Renamed calls them and returns the
    ''' report's lines.
    ''' </summary>
    Private Function Report(ByVal design As String, Optional ByVal sortNets As Boolean = False, Optional ByVal noGridPins As Boolean = False) As String()
        Dim source As String = Path.GetTempFileName()
        Dim dest As String = source & ".txt"
        File.WriteAllText(source, design)
        ' These globals keep their values between runs, so each call sets them and clears
        ' exittypeval so that an earlier warning is not seen.
        OptionSortNets = sortNets
        OptionP = noGridPins
        exittypeval = ""
        ' Zero means initialisation succeeded; the last fact shows a non-zero result when it
        ' fails.
        Assert.Equal(0, InitNetDLL(source, dest, "", 0))
        Initialize()
        WriteHeader()
        Dim netid As Integer = 0
        Dim numnets As Integer = GetNetCount()
        Do While netid < numnets
            MakeNetCurrent(netid)
            HandleNodeName()
            Dim pinid As Integer = FirstNetPin()
            ' A pin id of 0 ends the walk, so a net with no pins still gets its ending written.
            Do While pinid <> 0
                WriteNet()
                pinid = NextNetPin()
            Loop
            WriteNetEnding()
            netid = netid + 1
        Loop
        WriteNetListEnd()
        NetDLLCleanup()
        Dim lines As String() = File.ReadAllText(dest).Split({vbCrLf}, StringSplitOptions.None)
        File.Delete(source)
        File.Delete(dest)
        Return lines
    End Function

    <Fact>
    Public Sub SetSymbolKeepsTheWorstExitStatus()
        ' Neither X nor the TypeCode symbol changes the status; after that, E outranks a later W.
        exittypeval = ""
        SetSymbol(ExitType, "X")
        SetSymbol(TypeCode, "E")
        Assert.Equal("", exittypeval)
        SetSymbol(ExitType, "W")
        Assert.Equal("W", exittypeval)
        SetSymbol(ExitType, "E")
        SetSymbol(ExitType, "W")
        Assert.Equal("E", exittypeval)
    End Sub

    <Fact>
    Public Sub ReportHoldsTitleBlockComponentsAndNodes()
        Dim lines As String() = Report(TwoNets)
        Assert.Equal("Wire List", lines(0))
        Assert.Equal("Test Board".PadRight(46) & "Revised: 2026-01-02", lines(2))
        Assert.Equal("D-7".PadRight(46) & "Revision: C", lines(3))
        Assert.Equal("Org", lines(4))
        Assert.Contains("U1   7400   7400", lines)
        Assert.Contains("U2   BGA64   CoreMod", lines)
        ' Nets get five-digit numbers in input order, and the net given no name prints as X00002;
        ' the pin row follows its net line directly.
        Dim vcc As Integer = Array.IndexOf(lines, "[00001] VCC")
        Assert.Equal("        U1              14      VCC             Power          7400", lines(vcc + 1))
        Assert.Contains("[00002] X00002", lines)
        Assert.Equal("", exittypeval)
        ' A design with a part but no nets still writes the column heading, third from the end of
        ' the split lines.
        lines = Report("PART U1 7400" & vbLf)
        Assert.Equal("  NODE  REFERENCE    PIN #   PIN NAME           PIN TYPE       PART VALUE", lines(lines.Length - 3))
    End Sub

    <Fact>
    Public Sub SortedNetsKeepTheirNumbers()
        ' The input order ZED, ALPHA, MID numbers the nets 1, 2, 3; sorting reorders the output by
        ' name but keeps those numbers.
        Dim lines As String() = Report("NET S ZED" & vbLf & "NET S ALPHA" & vbLf & "NET S MID" & vbLf, sortNets:=True)
        Dim alpha As Integer = Array.IndexOf(lines, "[00002] ALPHA")
        Dim mid As Integer = Array.IndexOf(lines, "[00003] MID")
        Dim zed As Integer = Array.IndexOf(lines, "[00001] ZED")
        Assert.True(alpha >= 0 AndAlso alpha < mid AndAlso mid < zed)
    End Sub

    <Fact>
    Public Sub GridArrayPinNumbersAreLeftBlankOnlyWithOptionP()
        ' A1 starts with a letter like a grid-array ball, while 12 is plain; the A1 number is left
        ' blank only with OptionP.
        Const Design As String = "PART U1 BGA" & vbLf & "NET S A" & vbLf & "PIN U1 A1 X 0" & vbLf & "PIN U1 12 Y 0" & vbLf
        Dim lines As String() = Report(Design, noGridPins:=True)
        Assert.Contains("        U1                      X               Input          BGA", lines)
        Assert.Contains("        U1              12      Y               Input          BGA", lines)
        lines = Report(Design)
        Assert.Contains("        U1              A1      X               Input          BGA", lines)
    End Sub

    <Fact>
    Public Sub TooLongNamesAreCutAndWarned()
        Const Net As String = "PART U1 P" & vbLf & "NET S A" & vbLf
        ' The eight-character pin number 12345678 is cut to 1234567, and the sixteen-letter pin
        ' name below is cut to fifteen letters; each cut sets warning W.
        Dim lines As String() = Report(Net & "PIN U1 12345678 A 4" & vbLf)
        Assert.Contains("        U1              1234567 A               Passive        P", lines)
        Assert.Equal("W", exittypeval)
        lines = Report(Net & "PIN U1 1 ABCDEFGHIJKLMNOP 4" & vbLf)
        Assert.Contains("        U1              1       ABCDEFGHIJKLMNO Passive        P", lines)
        Assert.Equal("W", exittypeval)
    End Sub

    <Fact>
    Public Sub NoReportWithoutDesignOrOutputName()
        ' A fresh GUID path means the design file does not exist, so InitNetDLL fails and writes
        ' no report.
        Dim dest As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Assert.NotEqual(0, InitNetDLL(dest & ".design", dest, "", 0))
        Assert.False(File.Exists(dest))
        Dim source As String = Path.GetTempFileName()
        Assert.NotEqual(0, InitNetDLL(source, "", "", 0))
        File.Delete(source)
    End Sub
End Class
