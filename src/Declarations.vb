' Produces a netlist by driving the native library orusernetl. Main_Renamed first hands the
' process command line and the two output file names to InitNetDLL. On success it writes a header,
' then steps through every net by index: for each net it writes a node name, one entry per pin and
' a net ending, and then it writes the list end and calls cleanup. SetSymbol keeps the worst
' reported severity in exittypeval, and Main_Renamed reads it at the end to pick a message box.
Option Strict Off
Option Explicit On

Module Declarations
    'List Of Constants
    Public Const SignalNameString As Short = 0
    Public Const SignalType As Short = 1
    Public Const TypeCode As Short = 2
    Public Const ReferenceString As Short = 3
    Public Const PinNumberString As Short = 4
    Public Const PinNameString As Short = 5
    Public Const PinIndex As Short = 6
    Public Const PartName As Short = 7
    Public Const ModuleName As Short = 8
    Public Const PinType As Short = 9
    Public Const NetNumber As Short = 10
    Public Const TimeStamp As Short = 11
    Public Const FieldString1 As Short = 12
    Public Const FieldString2 As Short = 13
    Public Const FieldString3 As Short = 14
    Public Const FieldString4 As Short = 15
    Public Const FieldString5 As Short = 16
    Public Const FieldString6 As Short = 17
    Public Const FieldString7 As Short = 18
    Public Const FieldString8 As Short = 19
    Public Const KeyWord As Short = 20
    Public Const PipeLine As Short = 21
    Public Const DocumentNumber As Short = 25
    Public Const DateString_Renamed As Short = 26
    Public Const Revision As Short = 27
    Public Const TitleString As Short = 28
    Public Const Organization As Short = 29
    Public Const AddressLine1 As Short = 30
    Public Const AddressLine2 As Short = 31
    Public Const AddressLine3 As Short = 32
    Public Const AddressLine4 As Short = 33
    Public Const FileName As Short = 34
    Public Const PartIndex As Short = 35
    Public Const LibraryNameString As Short = 36
    Public Const LookupNameString As Short = 37
    Public Const NetType As Short = 40
    ''' <summary>
    ''' Id whose values "W" and "E" SetSymbol folds into exittypeval. While no such value arrives,
    ''' exittypeval stays unset and Main_Renamed shows no message.
    ''' </summary>
    Public Const ExitType As Short = 99

    'List Of Variables
    Public exittypeval As String

    'Function Declarations
    Declare Function InitNetDLL Lib "orusernetl" (ByVal szSourceFileName As String, ByVal szDestFileName As String, ByVal szDestFileName2 As String, ByVal hWindow As Integer) As Integer

    ''' <summary>
    ''' Called once, after the whole netlist has been written, and only when InitNetDLL succeeded.
    ''' </summary>
    Declare Sub NetDLLCleanup Lib "orusernetl" ()

    Declare Function CLen Lib "orusernetl" (ByVal stringa As String) As Integer

    Declare Function SetIndexByRef Lib "orusernetl" (ByVal symbol As String) As Integer

    Declare Function SetNext Lib "orusernetl" (ByVal symbol As String) As Integer

    Declare Function SetFirst Lib "orusernetl" (ByVal symbol As String) As Integer

    Declare Function SortByNumber Lib "orusernetl" () As Integer

    Declare Function StripPath Lib "orusernetl" (ByVal symbol As String) As Integer

    Declare Function LoadFieldString Lib "orusernetl" (ByVal RefDes As String) As Integer

    Declare Function InsertFileInPM Lib "orusernetl" (ByVal FileName As String) As Integer

    Declare Function LoadPin Lib "orusernetl" () As Integer

    Declare Function LoadFirstPin Lib "orusernetl" () As Integer

    Declare Function SetSignal Lib "orusernetl" () As Integer

    Declare Function LoadInstance Lib "orusernetl" () As Integer

    Declare Function NextInstance Lib "orusernetl" () As Integer

    Declare Function SetAccessType Lib "orusernetl" (ByVal stringa As String) As Integer

    Declare Function MakeInstanceFile Lib "orusernetl" () As Integer

    Declare Function SetTraversal Lib "orusernetl" (ByVal stringa As String) As Integer

    Declare Function RewindInstanceFile Lib "orusernetl" () As Integer

    Declare Function NextAccessType Lib "orusernetl" () As Integer

    Declare Function PreviousNode Lib "orusernetl" () As Integer

    Declare Function NextNode Lib "orusernetl" () As Integer

    Declare Function FirstNode Lib "orusernetl" () As Integer

    Declare Function NextNet Lib "orusernetl" () As Integer

    Declare Function FirstNet Lib "orusernetl" () As Integer
    ''' <summary>
    ''' WriteInteger, WriteString, WriteCrLf, WriteSymbol, WriteMap and ConcatFile all identify
    ''' their target by an Integer file handle rather than a path.
    ''' </summary>
    Declare Function WriteInteger Lib "orusernetl" (ByVal file As Integer, ByVal theInt As Integer) As Integer

    Declare Function EndNode Lib "orusernetl" () As Integer

    Declare Function ExceptionsFor Lib "orusernetl" (ByVal stringa As String, ByVal symbol As String) As Integer

    Declare Function ConcatFile Lib "orusernetl" (ByVal filea As Integer, ByVal fileb As Integer) As Integer

    Declare Function NextPin Lib "orusernetl" () As Integer

    Declare Function FirstPin Lib "orusernetl" () As Integer

    Declare Function NextPipe Lib "orusernetl" () As Integer

    Declare Function FirstPipe Lib "orusernetl" () As Integer

    Declare Function NextKeyWord Lib "orusernetl" () As Integer

    Declare Function IsKeyWord Lib "orusernetl" () As Integer

    Declare Function AccessKeyWord Lib "orusernetl" (ByVal symbol As String) As Integer

    Declare Function SetPartIndex Lib "orusernetl" (ByVal index As Integer) As Integer

    Declare Function AccessPart Lib "orusernetl" (ByVal symbol As String) As Integer

    Declare Function SymbolLength Lib "orusernetl" (ByVal symbolId As Integer) As Integer

    Declare Sub WriteString Lib "orusernetl" (ByVal file As Integer, ByVal stringa As String)

    Declare Function SetNumberWidth Lib "orusernetl" (ByVal width As Integer) As Integer

    Declare Function GetSymbolChar Lib "orusernetl" (ByVal index As Integer, ByVal symbol As String) As Integer

    Declare Function PutSymbolChar Lib "orusernetl" (ByVal index As Integer, ByVal ch As Integer, ByVal symbol As String) As Integer

    Declare Function SymbolInCharSet Lib "orusernetl" (ByVal symbol As String) As Integer

    Declare Function SetCharSet Lib "orusernetl" (ByVal stringa As String) As Integer

    Declare Function WriteMap Lib "orusernetl" (ByVal file As Integer, ByVal index As Integer) As Integer

    Declare Sub SetPinMap Lib "orusernetl" (ByVal index As Integer, ByVal stringa As String)

    Declare Sub CopySymbol Lib "orusernetl" (ByVal sourceId As Integer, ByVal symbol As String)

    Declare Function PadSpaces Lib "orusernetl" (ByVal symbol As String, ByVal count As Integer) As Integer

    Declare Function GetStandardSymbol Lib "orusernetl" (ByVal symbolId As Integer) As Integer

    Declare Sub WriteCrLf Lib "orusernetl" (ByVal file As Integer)

    Declare Sub WriteSymbol Lib "orusernetl" (ByVal file As Integer, ByVal symbolId As Integer)

    Declare Sub SortNets Lib "orusernetl" ()

    ''' <summary>
    ''' Property lookups come in named, first and next forms for parts, nets and pins. Each takes a
    ''' name string and a value string.
    ''' </summary>
    Declare Function GetNamedPartProperty Lib "orusernetl" (ByVal PropertName As String, ByVal propvalue As String) As Integer

    Declare Function GetNamedNetProperty Lib "orusernetl" (ByVal PropertName As String, ByVal propvalue As String) As Integer

    Declare Function GetNamedPinProperty Lib "orusernetl" (ByVal PropertName As String, ByVal propvalue As String) As Integer

    Declare Function GetFirstPartProperty Lib "orusernetl" (ByVal PropertName As String, ByVal propvalue As String) As Integer

    Declare Function GetNextPartProperty Lib "orusernetl" (ByVal PropertName As String, ByVal propvalue As String) As Integer

    Declare Function GetFirstNetProperty Lib "orusernetl" (ByVal PropertName As String, ByVal propvalue As String) As Integer

    Declare Function GetNextNetProperty Lib "orusernetl" (ByVal PropertName As String, ByVal propvalue As String) As Integer

    Declare Function GetFirstPinProperty Lib "orusernetl" (ByVal PropertName As String, ByVal propvalue As String) As Integer

    Declare Function GetNextPinProperty Lib "orusernetl" (ByVal PropertName As String, ByVal propvalue As String) As Integer

    ''' <summary>
    ''' Main_Renamed uses this group of calls to walk the nets: GetNetCount sets the loop bound,
    ''' MakeNetCurrent selects a net by index, and FirstNetPin/NextNetPin return pin ids until zero.
    ''' </summary>
    Declare Function GetNetCount Lib "orusernetl" () As Integer
    Declare Sub MakeNetCurrent Lib "orusernetl" (ByVal nNet As Integer)
    Declare Function FirstNetPin Lib "orusernetl" () As Integer
    Declare Function NextNetPin Lib "orusernetl" () As Integer

    ''' <summary>
    ''' Only ExitType changes anything; calls with any other id are ignored. The recorded severity
    ''' can rise but never fall. For example, the sequence W, E, W leaves "E", while W, W leaves
    ''' "W". Values other than "W" and "E" are ignored.
    ''' </summary>
    Sub SetSymbol(ByVal symbid As Short, ByVal symbolval As String)

        If symbid = ExitType Then
            ' The check against "E" stops a later warning from overwriting an error that was
            ' already recorded.
            If symbolval = "W" And exittypeval <> "E" Then
                exittypeval = "W"
            End If
            If symbolval = "E" Then
                exittypeval = "E"
            End If
        End If


    End Sub


    ''' <summary>
    ''' filenameout is passed to InitNetDLL as the destination and later to InsertFileInPM, while
    ''' filename2 is passed only to InitNetDLL. If initialization fails, all netlist writing is
    ''' skipped, but the file insertion and the severity messages still run.
    ''' </summary>
    Sub Main_Renamed(ByVal filenameout As String, ByVal filename2 As String)
        Dim commandLine As String
        Dim netid2 As Integer
        Dim pinid As Integer
        Dim numnets As Integer
        Dim theHwnd As IntPtr

        ' Command() returns the arguments the process was started with. Here they go to InitNetDLL
        ' in its source file name position.
        commandLine = Command()

        ' Reading Handle forces the default Form1 instance to create its window if it has none
        ' yet. The handle is then narrowed to Integer because the declaration takes an Integer.
        theHwnd = My.Forms.Form1.Handle
        ' A return value of zero means the library initialized; any other value skips the whole
        ' netlist body.
        If InitNetDLL(commandLine, filenameout, filename2, theHwnd.ToInt32) = 0 Then
            ' The count is read once, before the loop. Nets are addressed by zero-based index:
            ' with 3 nets the loop visits 0, 1 and 2. With 0 nets the header and the list end are
            ' still written, but no net is.
            numnets = GetNetCount()
            'Do the necessary preinitialization
            Initialize()
            'Write the general netlist header
            WriteHeader()
            'Loop thru all of the nets in the net table
            netid2 = 0
            ' The order of calls inside the loop matters: the net must be made current before the
            ' node name and its pins are read for that net.
            Do While netid2 < numnets

                'Make the net pointer point to this net
                MakeNetCurrent(netid2)

                'Because it is either a net or a node do the net
                'A node looks like just another net segment and is
                'handled in the same manner.
                HandleNodeName()

                'Loop thru all of the pins on this net
                'Get the first pin
                pinid = FirstNetPin()
                'Get the rest of the pins
                Do While pinid <> 0
                    ' Called once per nonzero pin id. If FirstNetPin returns zero, the net gets no
                    ' pin entries but still gets its node name and its ending.
                    WriteNet()
                    'get the next pin
                    pinid = NextNetPin()
                Loop

                'Write the end of the net
                WriteNetEnding()
                ' The index must be advanced at the end of the body; otherwise the same net would
                ' be written forever.
                netid2 = netid2 + 1
            Loop

            'Write the end of the entire report
            WriteNetListEnd()
            'Do any cleanup necessary by the user
            NetDLLCleanup()
        End If

        ' This runs whether or not InitNetDLL succeeded, so the output file is inserted even when
        ' no netlist was generated.
        InsertFileInPM(filenameout)

        ' exittypeval holds at most one of "E" or "W", so at most one of the two messages appears.
        ' When nothing was recorded, neither appears.
        If exittypeval = "E" Then
            MsgBox("Netlister reported errors -- check Session Log")
        End If

        If exittypeval = "W" Then
            MsgBox("Netlister reported warnings -- check Session Log")
        End If

    End Sub
End Module
