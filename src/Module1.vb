' Writes a wire-list report through numbered outputs: output 1 receives the report, and output 0
' receives progress and warning lines. Initialize sets the pin-type labels, the pin-number
' character set and the number width, writes the title block, and optionally sorts nets.
' WriteHeader lists every loaded instance and the column headings. HandleNodeName writes a net's
' heading line, WriteNet writes one pin row in fixed-width columns, and WriteNetEnding writes the
' blank line that follows. The form sets the flags OptionSortNets and OptionP, which change
' Initialize and WriteNet.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Module Module1
	''' <summary>
	''' Set from Check1; when True, Initialize calls SortNets after writing the title block.
	''' </summary>
	Public OptionSortNets As Boolean
	''' <summary>
	''' Set from Check2; when True, WriteNet tests each pin number against the "0123456789" set and
	''' blanks the pin column when the test returns 0.
	''' </summary>
	Public OptionP As Boolean
	
	Sub Initialize()
		Dim TempStr As New VB6.FixedLengthString(255)
		
		Call WriteString(0, "Initializing")
		Call WriteCrLf(0)
		
		' Each label is 15 characters wide so the PIN TYPE column stays aligned. WriteNet picks a
		' label by the index from GetStandardSymbol(PinType).
		Call SetPinMap(0, "Input          ")
		Call SetPinMap(1, "BiDirectional  ")
		Call SetPinMap(2, "Output         ")
		Call SetPinMap(3, "Open Collector ")
		Call SetPinMap(4, "Passive        ")
		Call SetPinMap(5, "Hi-Z           ")
		Call SetPinMap(6, "Open Emitter   ")
		Call SetPinMap(7, "Power          ")
		
		
		Call SetCharSet("0123456789")
		Call SetNumberWidth(5)
		
		Call WriteString(1, "Wire List")
		Call WriteCrLf(1)
		Call WriteCrLf(1)
		
		' Title and document number are padded to 46 characters so that "Revised:" and "Revision:"
		' start in the same column.
		Call CopySymbol(TitleString, TempStr.Value)
		Call PadSpaces(TempStr.Value, 46)
		Call WriteString(1, TempStr.Value)
		
		Call WriteString(1, "Revised: ")
		Call WriteSymbol(1, DateString_Renamed)
		Call WriteCrLf(1)
		
		Call CopySymbol(DocumentNumber, TempStr.Value)
		Call PadSpaces(TempStr.Value, 46)
		Call WriteString(1, TempStr.Value)
		
		Call WriteString(1, "Revision: ")
		Call WriteSymbol(1, Revision)
		Call WriteCrLf(1)
		
		Call WriteSymbol(1, Organization)
		Call WriteCrLf(1)
		Call WriteSymbol(1, AddressLine1)
		Call WriteCrLf(1)
		Call WriteSymbol(1, AddressLine2)
		Call WriteCrLf(1)
		Call WriteSymbol(1, AddressLine3)
		Call WriteCrLf(1)
		Call WriteSymbol(1, AddressLine4)
		Call WriteCrLf(1)
		
		Call WriteCrLf(1)
		
		If OptionSortNets Then
			Call SortNets()
		End If
		
	End Sub
	
	Sub WriteHeader()
		
		Dim TempStr As String = New String(Chr(0), 255)
		Dim RefDes As String = New String(Chr(0), 255)
		Dim TempStr2 As String
		
		TempStr2 = New String(Chr(0), 255)
		
		Call WriteString(1, "<<< Component List >>>")
		Call WriteCrLf(1)
		
		' Each nonzero LoadInstance result makes the next instance's symbols current; 0 ends the
		' component list.
		Do While LoadInstance() <> 0
			Call CopySymbol(ReferenceString, RefDes)
			Call WriteString(1, RefDes)
			Call WriteString(1, "   ")
			
			Call CopySymbol(PartName, TempStr)
			Call WriteString(1, TempStr)
			Call WriteString(1, "   ")
			
			' The third column uses ModuleName when it is non-empty and otherwise repeats PartName.
			Call CopySymbol(ModuleName, TempStr2)
			If CLen(TempStr2) > 0 Then
				Call WriteString(1, TempStr2)
			Else
				Call WriteString(1, TempStr)
			End If
			
			Call WriteCrLf(1)
		Loop 
		Call WriteCrLf(1)
		Call WriteString(1, "<<< Wire List >>>")
		Call WriteCrLf(1)
		
		Call WriteCrLf(1)
		Call WriteString(1, "  NODE  REFERENCE    PIN #   PIN NAME  ")
		Call WriteString(1, "         PIN TYPE       PART VALUE")
		Call WriteCrLf(1)
		Call WriteCrLf(1)
		
	End Sub
	
	Sub HandleNodeName()
		
		Dim Prefix As Integer
		
		Call WriteString(1, "[")
		Call WriteSymbol(1, NetNumber)
		Call WriteString(1, "] ")
		
		' TypeCode is read as a character code, and its letter selects how the net name is written
		' after the bracketed net number.
		Prefix = GetStandardSymbol(TypeCode)
		
		' "L" also resets the number width to 5; none of the later branches matches "L", so only
		' the signal name follows.
		If Prefix = Asc("L") Then
			Call WriteSymbol(1, SignalNameString)
			Call SetNumberWidth(5)
		End If
		
		If Prefix = Asc("P") Then
			Call WriteSymbol(1, SignalNameString)
		ElseIf Prefix = Asc("S") Then 
			Call WriteSymbol(1, SignalNameString)
		ElseIf Prefix = Asc("N") Then 
			Call WriteString(1, "X")
			Call WriteSymbol(1, NetNumber)
		ElseIf Prefix = Asc("U") Then 
			Call WriteString(1, "X")
			Call WriteSymbol(1, NetNumber)
		End If
		
		Call WriteCrLf(1)
		
	End Sub
	
	Sub WriteNet()
		
		Dim SymLen As Integer
		Dim TempStr As New VB6.FixedLengthString(255)
		Dim TempStr2, TempStr3 As New VB6.FixedLengthString(255)
		Dim Prefix As Integer
		
		' Row layout: 8 spaces, reference 9 wide, 7 spaces, pin number 7 wide plus a space (8
		' spaces when skipped), pin name 15 wide plus a space, a 15-character type label, then the
		' part name.
		Call WriteString(1, "        ")
		Call CopySymbol(ReferenceString, TempStr2.Value)
		Call PadSpaces(TempStr2.Value, 9)
		Call WriteString(1, TempStr2.Value)
		
		Call WriteString(1, "       ")
		Call CopySymbol(PinNumberString, TempStr3.Value)
		If OptionP Then
			Prefix = SymbolInCharSet(TempStr3.Value)
		Else
			' With OptionP off, Prefix is forced nonzero, so the pin number is always written.
			Prefix = 1
		End If
		If Prefix = 0 Then
			Call WriteString(1, "        ")
		Else
			Call PadSpaces(TempStr3.Value, 7)
			' The length comes from the symbol, not the padded copy; a 9-character pin number
			' gives 9 > 7, a warning, and an ExitType of "W", and the row still receives the
			' 7-character text.
			SymLen = SymbolLength(PinNumberString)
			If SymLen > 7 Then
				Call WriteString(0, "WARNING: Name is too long '")
				Call WriteSymbol(0, PinNumberString)
				Call WriteString(0, "', truncated to ")
				Call WriteString(0, TempStr3.Value)
				Call WriteCrLf(0)
				
				Call SetSymbol(ExitType, "W")
			End If
			Call WriteString(1, TempStr3.Value)
			Call WriteString(1, " ")
		End If
		
		Call CopySymbol(PinNameString, TempStr.Value)
		Call PadSpaces(TempStr.Value, 15)
		SymLen = SymbolLength(PinNameString)
		If SymLen > 15 Then
			Call WriteString(0, "WARNING: Name is too long '")
			Call WriteSymbol(0, PinNameString)
			Call WriteString(0, "', truncated to ")
			Call WriteString(0, TempStr.Value)
			Call WriteCrLf(0)
			
			Call SetSymbol(ExitType, "W")
		End If
		Call WriteString(1, TempStr.Value)
		Call WriteString(1, " ")
		
		' The result indexes the labels 0 to 7 set in Initialize.
		Prefix = GetStandardSymbol(PinType)
		Call WriteMap(1, Prefix)
		
		Call WriteSymbol(1, PartName)
		Call WriteCrLf(1)
		
	End Sub
	
	Sub WriteNetEnding()
		Call WriteCrLf(1)
		
	End Sub
	
	Sub WriteNetListEnd()
		Call WriteString(0, "Done")
		Call WriteCrLf(0)
	End Sub
End Module
