' Turns a raw printer-command file into readable text, and splices a caller's byte block into
' copies of that file's bytes near their last line breaks. RawProcessor's three-argument
' constructor builds a matching table from defaultEscapesArray plus caller-supplied EscapeSequence
' entries, sorted so the longest header is tried first. It then walks the file with
' FindNextEscapeSequence, which consumes each command's header and parameters. Each command's
' payload is skipped or rendered, and plain bytes, tabs and line ends go into a space-filled line
' buffer that is flushed into Strings at each line or page end. DOS_To_ANSI maps single bytes
' between a Greek DOS byte table and the current ANSI code page for that text. The Insert methods
' work on the OEM_Data or ANSI_Data copies filled by that constructor, so it must run first.
Imports XPS_SIGNER.RawProcess.EpsonEscapes

''' <summary>
''' As a Module, its nested classes and enum are reached as RawProcess.Name. The Imports above
''' brings the EpsonEscapes members into scope, which is why the table and the Select Case below can
''' write ESC_C rather than EpsonEscapes.ESC_C.
''' </summary>
Module RawProcess


    ''' <summary>
    ''' Converts between bytes by position lookup: character k of a Greek string pairs with byte k
    ''' of its DOS array, with capitals and small letters kept in separate pairs. All members are
    ''' Shared, so callers never create an instance.
    ''' </summary>
    Public Class DOS_To_ANSI
        ''' <summary>
        ''' Each Greek string and its byte array must keep the same length and order, because
        ''' lookups in both directions use one index for both. Inserting a letter in one without the
        ''' matching byte in the other shifts every later pair.
        ''' </summary>
        Private Shared greekANSI_CAPS As String = "ΑΒΓΔΕΖΗΘΙΚΛΜΝΞΟΠΡΣΤΥΦΧΨΩΆΈΉΊΌΎΏΪΫ"
        Private Shared greekDOS_CAPS() As Byte = { _
          &H80, &H81, &H82, &H83, &H84, &H85, &H86, &H87, &H88, &H89, &H8A, _
          &H8B, &H8C, &H8D, &H8E, &H8F, &H90, &H91, &H92, &H93, &H94, &H95, _
          &H96, &H97, &HEA, &HEB, &HEC, &HED, &HEE, &HEF, &HF0, &HF4, &HF5}
        ''' <summary>
        ''' A List copy of the array so IndexOf can search by byte value; TranslateAnsiToDos also
        ''' indexes it to fetch the DOS byte for a position found in the string.
        ''' </summary>
        Private Shared greekDOS_CAPS_List As New List(Of Byte)(greekDOS_CAPS)

        ''' <summary>
        ''' Contains both the medial and the final small sigma, each with its own DOS byte at the
        ''' same position in greekDOS_SMALLS, so this pair is one entry longer than the capitals
        ''' pair.
        ''' </summary>
        Private Shared greekANSI_SMALLS As String = "αβγδεζηθικλμνξοπρσςτυφχψωάέήϊίόύϋώ"
        Private Shared greekDOS_SMALLS() As Byte = { _
          &H98, &H99, &H9A, &H9B, &H9C, &H9D, &H9E, &H9F, _
          &HA0, &HA1, &HA2, &HA3, &HA4, &HA5, &HA6, &HA7, &HA8, &HA9, &HAA, _
          &HAB, &HAC, &HAD, &HAE, &HAF, _
          &HE0, &HE1, &HE2, &HE3, &HE4, &HE5, &HE6, &HE7, &HE8, &HE9}
        ''' <summary>
        ''' Searched only after the capitals list misses, in both conversion directions.
        ''' </summary>
        Private Shared greekDOS_SMALLS_List As New List(Of Byte)(greekDOS_SMALLS)


        ''' <summary>
        ''' Rewrites the array in place. A byte found in the DOS capitals list, or failing that in
        ''' the smalls list, becomes the first byte of the matching Greek letter encoded in the
        ''' current culture's ANSI code page; any other byte stays as it is. Example: a byte equal
        ''' to greekDOS_CAPS(0) is replaced by the encoding of greekANSI_CAPS(0). The output
        ''' therefore depends on the culture of the machine running it. The parser calls this both
        ''' for single text bytes and for a whole ESC ( ^ payload.
        ''' </summary>
        Public Shared Sub TranslateDosToAnsi(ByRef dosChars() As Byte)
            Dim i As Integer
            Dim dosBuffIndex As Integer
            For i = 0 To dosChars.Length - 1
                ' The space byte is in neither DOS table, so skipping it only saves the two list
                ' searches per space.
                If dosChars(i) = 32 Then
                    Continue For ' spaces are left as they are
                End If

                ' The -1 is overwritten at once, since IndexOf itself returns -1 on a miss.
                dosBuffIndex = -1
                dosBuffIndex = greekDOS_CAPS_List.IndexOf(dosChars(i))
                If dosBuffIndex > -1 Then
                    ' Only element 0 of the encoded bytes is kept, so each byte stays one byte and
                    ' the array length never changes. A new Encoding lookup is made for every
                    ' converted byte.
                    dosChars(i) = System.Text.Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage).GetBytes(greekANSI_CAPS(dosBuffIndex))(0)
                Else
                    dosBuffIndex = greekDOS_SMALLS_List.IndexOf(dosChars(i))
                    If dosBuffIndex > -1 Then
                        dosChars(i) = System.Text.Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage).GetBytes(greekANSI_SMALLS(dosBuffIndex))(0)
                    Else
                        ' no conversion for that char
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' Returns a new array with exactly one byte per Char of s. A Char found in the capitals
        ''' string, then in the smalls string, takes the DOS byte at the same position:
        ''' greekANSI_CAPS(1) becomes greekDOS_CAPS(1), that is &amp;H81. Every other Char takes the
        ''' first byte of its encoding in the current ANSI code page. An empty string gives an upper
        ''' bound of -1 and so an empty array. Nothing passed as s throws when s.Length is read.
        ''' </summary>
        Public Shared Function TranslateAnsiToDos(ByVal s As String) As Byte()
            Dim ansiDosArray(s.Length - 1) As Byte
            Dim i As Integer

            Dim dosBuffIndex As Integer
            For i = 0 To s.Length - 1
                dosBuffIndex = -1
                ' String.IndexOf with a Char compares ordinally, so only the exact letters listed
                ' match; a letter in another form of the same letter is passed to the code page
                ' instead.
                dosBuffIndex = greekANSI_CAPS.IndexOf(s(i))
                If dosBuffIndex > -1 Then
                    ansiDosArray(i) = greekDOS_CAPS_List(dosBuffIndex)
                Else
                    dosBuffIndex = greekANSI_SMALLS.IndexOf(s(i))
                    If dosBuffIndex > -1 Then
                        ansiDosArray(i) = greekDOS_SMALLS_List(dosBuffIndex)
                    Else
                        ' Encoding one Char at a time and keeping byte 0 keeps the result exactly
                        ' as long as s, even where the code page would emit more than one byte for
                        ' a character.
                        ansiDosArray(i) = System.Text.Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage).GetBytes(s(i))(0) ' In every other case return the same char
                    End If
                End If
            Next

            Return ansiDosArray
        End Function
    End Class

    ''' <summary>
    ''' The values label command kinds for RawProcessor's Select Case and for
    ''' EscapeSequence.EscapeCode; they are not the command bytes, for example CR is 9 here. One
    ''' place compares a file byte with LF, which only works because LF's value 10 equals the
    ''' line-feed byte, so renumbering LF would change that test.
    ''' </summary>
    Public Enum EpsonEscapes
        ESC_LP_C = 1                '	ESC ( C		Set page length in defined unit
        ESC_LP_c_ = 2               '	ESC ( c		Set page format
        ESC_C = 3                   '	ESC C		Set page length in lines
        ESC_C_NUL = 4               '	ESC C NUL	Set page length in inches
        ESC_N = 5                   '	ESC N		Set bottom margin
        ESC_O = 6                   '	ESC O	 	Cancel bottom margin
        ESC_Q = 7                   '	ESC Q		Set right margin
        ESC_l_ = 8                  '	ESC l		Set left margin
        CR = 9                      '	CR 			Carriage return
        LF = 10                     '	LF 			Line feed
        FF = 11                     '	FF 			Form feed
        ESC_DOLLAR = 12             '	ESC $		Set absolute horizontal print position
        ESC_SLASH = 13              '	ESC \		Set relative horizontal print position
        ESC_LP_V = 14               '	ESC ( V  	Set absolute vertical print position	
        ESC_LP_v_ = 15              '	ESC ( v		Set relative vertical print position
        ESC_J = 16                  '	ESC J		Advance print position vertically
        HT = 17                     '	HT 			Tab horizontally
        VT = 18                     '	VT			Tab vertically
        ESC_f_ = 19                 '	ESC f		Horizontal/vertical skip
        BS = 20                     '	BS			Backspace
        ''' <summary>
        ''' Value 21 is skipped, so the codes are not contiguous. Nothing here iterates over them or
        ''' relies on their order.
        ''' </summary>
        ESC_LP_U = 22               '	ESC ( U		Set unit
        ESC_0 = 23                  '	ESC 0		Select 1/8-inch line spacing
        ESC_2 = 24                  '	ESC 2	 	Select 1/6-inch line spacing
        ESC_3 = 25                  '	ESC 3		Set n/180-inch line spacing	Set n/216-inch line spacing
        ESC_PLUS = 26               '	ESC +		Set n/360-inch line spacing
        ESC_A = 27                  '	ESC A  		Set n/60-inch line spacing	Set n/72-inch line spacing
        ESC_1 = 28                  '	ESC 1		Select 7/72-inch line spacing
        ESC_D = 29                  '	ESC D		Set horizontal tabs
        ESC_B = 30                  '	ESC B		Set vertical tabs
        ESC_b_ = 31                 '	ESC b		Set vertical tabs in VFU channels
        ESC_BSLASH = 32             '	ESC /		Select vertical tab channel
        ESC_e_ = 33                 '	ESC e		Set fixed tab increment
        ESC_a_ = 34                 '	ESC a		Select justification
        ESC_LP_t = 35               '	ESC ( t		Assign character table
        ESC_t_ = 36                 '	ESC t	 	Select character table
        ESC_R = 37                  '	ESC R		Select an international character set
        ESC_AMPERSAND = 38          '	ESC &   	Define user-defined characters 
        ESC_COLON = 39              '	ESC : 	  	Copy ROM to RAM
        ESC_PERCENT = 40            '	ESC %  	 	Select user-defined set	 
        ESC_x_ = 41                 '	ESC x   	Select LQ or draft  	Select NLQ or draft
        ESC_k_ = 42                 '	ESC k	    Select typeface	
        ESC_X = 43                  '	ESC X   	Select font by pitch and point
        ESC_c_ = 44                 '	ESC c		Set horizontal motion index (HMI)
        ESC_P = 45                  '	ESC P		Select 10.5-point, 10-cpi  	Select 10-cpi
        ESC_M = 46                  '	ESC M	   	Select 10.5-point, 12-cpi	Select 12-cpi
        ESC_g_ = 47                 '	ESC g		Select 10.5-point, 15-cpi	 	Select 15-cpi
        ESC_p_ = 48                 '	ESC p	 	Turn proportional mode on/off
        ESC_SP = 49                 '	ESC SP		Set intercharacter space	 
        ESC_E = 50                  '	ESC E	 	Select bold font
        ESC_F = 51                  '	ESC F   	Cancel bold font
        ESC_4 = 52                  '	ESC 4		Select italic font
        ESC_5 = 53                  '	ESC 5   	Cancel italic font
        ESC_EXLAMATION = 54         '	ESC ! 		Master select	
        ESC_G = 55                  '	ESC G		Select double-strike printing
        ESC_H = 56                  '	ESC H		Cancel double-strike printing
        ESC_MINUS = 57              '	ESC -	 	Turn underline on/off
        ESC_LP_MINUS = 58           '   	ESC ( -		Select line/score				
        ESC_S = 59                  '	ESC S		Select superscript/subscript printing
        ESC_T = 60                  '	ESC T	 	Cancel superscript/subscript printing	
        ESC_q_ = 61                 '	ESC q		Select character style
        SI = 62                     '	SI  		Select condensed printing
        ESC_SI = 63                 '	ESC SI		Select condensed printing
        DC2 = 64                    '	DC2			Cancel condensed printing
        SO = 65                     '	SO 			Select double-width printing (one line)
        ESC_SO = 66                 '	ESC SO		Select double-width printing (one line)
        DC4 = 67                    '	DC4			Cancel double-width printing (one line)
        ESC_W = 68                  '	ESC W		Turn double-width printing on/off
        ESC_w_ = 69                 '	ESC w		Turn double-height printing on/off
        ESC_LP_POW = 70             '	ESC ( ^		Print data as characters
        ESC_6 = 71                  '	ESC 6 		Enable printing of upper control codes
        ESC_7 = 72                  '	ESC 7 		Enable upper control codes
        ESC_I = 73                  '	ESC I		Enable printing of control codes
        ESC_m_ = 74                 '	ESC m		Select printing of upper control codes
        ESC_EM = 75                 '	ESC EM		Control paper loading/ejecting
        ESC_U = 76                  '	ESC U		Turn unidirectional mode on/off
        ESC_LESS = 77               '	ESC <		Unidirectional mode (one line)
        BEL = 78                    '	BEL	 		Beeper
        ESC_8 = 79                  '	ESC 8 		Disable paper-out detector
        ESC_9 = 80                  '	ESC 9 		Enable paper-out detector
        ESC_s_ = 81                 '	ESC s 		Select low-speed mode
        ESC_LP_G = 82               '	ESC ( G   	Select graphics mode
        ESC_LP_i = 83               '	ESC ( i  	Select MicroWeave print mode
        ESC_DOT = 84                '	ESC .	 	Print raster graphics
        ESC_DOT_2 = 85              '	ESC . 2		Enter TIFF compressed mode
        ESC_ASTERISK = 86           '	ESC *	 	Select bit image
        ESC_QUESTIONMARK = 87       '	ESC ? 		Reassign bit-image mode
        ESC_K = 88                  '	ESC K		Select 60-dpi graphics
        ESC_L = 89                  '	ESC L		Select 120-dpi graphics
        ESC_Y = 90                  '	ESC Y	 	Select 120-dpi, double-speed graphics
        ESC_Z = 91                  '	ESC Z 		Select 240-dpi graphics
        ESC_POW = 92                '	ESC ^ 		Select 60/120-dpi, 9-pin graphics
        ESC_r_ = 93                 '	ESC r		Select printing color
        ESC_LP_B = 94               '	ESC ( B		Bar code setup and print	
        ESC_AT = 95                 '	ESC @		Initialize printer	
        CAN = 96                    '	CAN  		Cancel line
        DEL = 97                    '	DEL		 	Delete last character in buffer
        DC1 = 98                    '	DC1	 		Select printer
        DC3 = 99                    '	DC3		 	Deselect printer
        ESC_HASH = 100              '	ESC #  		Cancel MSB control
        ESC_EQUAL = 101             '	ESC = 	 	Set MSB to 0
        ESC_GREATER = 102           '	ESC >	 	Set MSB to 1
        ESC_j_ = 103                '	ESC j	 	Reverse paper feed
        ESC_i_ = 104                '	ESC i	 	Select immediate print mode
        ''' <summary>
        ''' Tags a single byte that matched no table entry. FindNextEscapeSequence returns it
        ''' without moving filePos, and the parser then consumes that byte as text.
        ''' </summary>
        NO_ESCAPE_CHARACTER = 105
        ''' <summary>
        ''' Used by the last default table entry, which has no parameters, so the parser only steps
        ''' over its two header bytes.
        ''' </summary>
        ESC_y_ = 106
        ''' <summary>
        ''' Shared by every default entry with a blank description. None of those entries has
        ''' parameters and no Case handles this code, so their header bytes are consumed and nothing
        ''' is rendered for them.
        ''' </summary>
        ESC_Extended = 107
    End Enum



    ''' <summary>
    ''' Holds the state of one parse: the sorted matching table, the list of sequences found, page
    ''' and position values set by layout commands, and three copies of the file bytes that the
    ''' Insert methods use later. Only the three-argument constructor fills these.
    ''' </summary>
    Public Class RawProcessor
        ''' <summary>
        ''' The matching table, rebuilt by UpdateTotalEscapeList. FindNextEscapeSequence tries its
        ''' entries in list order and takes the first match, so this order decides which entry wins.
        ''' </summary>
        Private totalEscapes As New List(Of EscapeSequence)
        ''' <summary>
        ''' Every sequence the constructor recognised, in file order, with plain text bytes and zero
        ''' bytes included. Each one is a fresh EscapeSequence, not the table entry it matched.
        ''' </summary>
        Private docEscapes As New List(Of EscapeSequence)

        ''' <summary>
        ''' Each entry is a template with, in order: header bytes that must match exactly; an extra
        ''' array whose length alone gives the number of parameter bytes that follow, its zeros
        ''' being placeholders; a data array; the code; a short name; and a description. In the ESC
        ''' ( forms the two count bytes after the letter are part of the header, so only that exact
        ''' count matches. Payload lengths are not stored here; the constructor computes them per
        ''' code. Matching does not use this order, since the list is re-sorted by header length.
        ''' </summary>
        Private defaultEscapesArray() As EscapeSequence = {New EscapeSequence(New Byte() {&H1B, &H28, &H43, 2, 0}, New Byte(1) {}, New Byte() {}, ESC_LP_C, "ESC ( C", "Set page length in defined unit · — — C-10"), _
                                          New EscapeSequence(New Byte() {&H1B, &H28, &H63, 4, 0}, New Byte(3) {}, New Byte() {}, ESC_LP_c_, "ESC ( c", "Set page format · — — C-11"), _
                                          New EscapeSequence(New Byte() {&H1B, &H26, &H6C, &H38, &H43}, New Byte() {}, New Byte() {}, ESC_Extended, "ESC EXTEND", " "), _
                                          New EscapeSequence(New Byte() {&H1B, &H45}, New Byte() {}, New Byte() {}, ESC_Extended, "ESC EXTEND", " "), _
                                          New EscapeSequence(New Byte() {&H1B, &H28, &H31, &H32, &H47}, New Byte() {}, New Byte() {}, ESC_Extended, "ESC EXTEND", " "), _
                                          New EscapeSequence(New Byte() {&H1B, &H26, &H6B, &H31, &H48}, New Byte() {}, New Byte() {}, ESC_Extended, "ESC EXTEND", " "), _
                                          New EscapeSequence(New Byte() {&H1B, &H28, &H73, &H31, &H32, &H48}, New Byte() {}, New Byte() {}, ESC_Extended, "ESC EXTEND", " "), _
                                          New EscapeSequence(New Byte() {&H1B, &H26, &H6B, &H31, &H31, &H48}, New Byte() {}, New Byte() {}, ESC_Extended, "ESC EXTEND", " "), _
                                          New EscapeSequence(New Byte() {&H1B, &H28, &H73, &H30, &H70, &H31, &H32, &H68, &H31, &H32, &H76, &H30, &H73, &H30, &H62, &H36, &H54}, New Byte() {}, New Byte() {}, ESC_Extended, "ESC EXTEND", " "), _
                                          New EscapeSequence(New Byte() {&H1B, &H28, &H73, &H31, &H36, &H2E, &H36, &H48}, New Byte() {}, New Byte() {}, ESC_Extended, "ESC EXTEND", " "), _
                                          New EscapeSequence(New Byte() {&H1B, &H26, &H6B, &H37, &H48}, New Byte() {}, New Byte() {}, ESC_Extended, "ESC EXTEND", " "), _
                                          New EscapeSequence(New Byte() {&H1B, &H28, &H73, &H30, &H70, &H31, &H32, &H68, &H31, &H32, &H76, &H30, &H73, &H30, &H62, &H33, &H54}, New Byte() {}, New Byte() {}, ESC_Extended, "ESC EXTEND", " "), _
                                          New EscapeSequence(New Byte() {&H1B, &H43}, New Byte() {0}, New Byte() {}, ESC_C, "ESC C", "Set page length in lines · · · C-13"), _
                                          New EscapeSequence(New Byte() {&H1B, &H43, &H0}, New Byte() {0}, New Byte() {}, ESC_C_NUL, "ESC C NUL", "Set page length in inches · · · C-15"), _
                                          New EscapeSequence(New Byte() {&H1B, &H4E}, New Byte() {0}, New Byte() {}, ESC_N, "ESC N", "Set bottom margin · · · C-17"), _
                                          New EscapeSequence(New Byte() {&H1B, &H4F}, New Byte() {}, New Byte() {}, ESC_O, "ESC O", "Cancel bottom margin · · · C-19"), _
                                          New EscapeSequence(New Byte() {&H1B, &H51}, New Byte() {0}, New Byte() {}, ESC_Q, "ESC Q", "Set right margin · · · C-21"), _
                                          New EscapeSequence(New Byte() {&H1B, &H6C}, New Byte() {0}, New Byte() {}, ESC_l_, "ESC l", "Set left margin · · · C-23"), _
                                          New EscapeSequence(New Byte() {&HD}, New Byte() {}, New Byte() {}, CR, "CR", "Carriage return · · · C-25"), _
                                          New EscapeSequence(New Byte() {&HA}, New Byte() {}, New Byte() {}, LF, "LF", "Line feed · · · C-27"), _
                                          New EscapeSequence(New Byte() {&HC}, New Byte() {}, New Byte() {}, FF, "FF", "Form feed · · · C-29"), _
                                          New EscapeSequence(New Byte() {&H1B, &H24}, New Byte() {0, 0}, New Byte() {}, ESC_DOLLAR, "ESC $", "Set absolute horizontal print position · · · C-31"), _
                                          New EscapeSequence(New Byte() {&H1B, &H5C}, New Byte() {0, 0}, New Byte() {}, ESC_SLASH, "ESC \", "Set relative horizontal print position · · · C-33"), _
                                          New EscapeSequence(New Byte() {&H1B, &H28, &H56, 2, 0}, New Byte() {0, 0}, New Byte() {}, ESC_LP_V, "ESC ( V", "Set absolute vertical print position · — — C-37"), _
                                          New EscapeSequence(New Byte() {&H1B, &H28, &H76, 2, 0}, New Byte() {0, 0}, New Byte() {}, ESC_LP_V, "ESC ( v", "Set relative vertical print position · — — C-39"), _
                                          New EscapeSequence(New Byte() {&H1B, &H4A}, New Byte() {0}, New Byte() {}, ESC_J, "ESC J", "Advance print position vertically · · · C-41"), _
                                          New EscapeSequence(New Byte() {&H9}, New Byte() {}, New Byte() {}, HT, "HT", "Tab horizontally · · · C-43"), _
                                          New EscapeSequence(New Byte() {&HB}, New Byte() {}, New Byte() {}, VT, "VT", "Tab vertically · · · C-45"), _
                                          New EscapeSequence(New Byte() {&H1B, &H66}, New Byte() {0, 0}, New Byte() {}, ESC_f_, "ESC f", "Horizontal/vertical skip · C-47"), _
                                          New EscapeSequence(New Byte() {&H8}, New Byte() {}, New Byte() {}, BS, "BS", "Backspace · · · C-48"), _
                                           New EscapeSequence(New Byte() {&H1B, &H28, &H55, 1, 0}, New Byte() {0}, New Byte() {}, ESC_LP_U, "ESC ( U", "Set unit · — — C-50"), _
                                          New EscapeSequence(New Byte() {&H1B, &H30}, New Byte() {}, New Byte() {}, ESC_0, "ESC 0", "Select 1/8-inch line spacing · · · C-51"), _
                                          New EscapeSequence(New Byte() {&H1B, 50}, New Byte() {}, New Byte() {}, ESC_2, "ESC 2", "Select 1/6-inch line spacing · · · C-53"), _
                                          New EscapeSequence(New Byte() {&H1B, &H33}, New Byte() {0}, New Byte() {}, ESC_3, "ESC 3", "Set n/180-inch line spacing · · — C-55" & vbLf & "Set n/216-inch line spacing — — · C-56"), _
                                          New EscapeSequence(New Byte() {27, &H2B}, New Byte() {0}, New Byte() {}, ESC_PLUS, "ESC +", "Set n/360-inch line spacing · · — C-57"), _
                                          New EscapeSequence(New Byte() {&H1B, &H41}, New Byte() {0}, New Byte() {}, ESC_A, "ESC A", "Set n/60-inch line spacing · · — C-58" & vbLf & "Set n/72-inch line spacing — — · C-59"), _
                                          New EscapeSequence(New Byte() {&H1B, &H31}, New Byte() {}, New Byte() {}, ESC_1, "ESC 1", "Select 7/72-inch line spacing — — · C-60"), _
                                          New EscapeSequence(New Byte() {&H1B, &H44}, New Byte() {}, New Byte() {0}, ESC_D, "ESC D", "Set horizontal tabs · · · C-61"), _
                                          New EscapeSequence(New Byte() {&H1B, &H42}, New Byte() {}, New Byte() {0}, ESC_B, "ESC B", "Set vertical tabs · · · C-63"), _
                                          New EscapeSequence(New Byte() {&H1B, &H62}, New Byte() {}, New Byte() {0}, ESC_b_, "ESC b", "Set vertical tabs in VFU channels — · · C-65"), _
                                          New EscapeSequence(New Byte() {&H1B, &H2F}, New Byte() {0}, New Byte() {}, ESC_BSLASH, "ESC /", "Select vertical tab channel — · · C-67"), _
                                          New EscapeSequence(New Byte() {&H1B, &H65}, New Byte() {0, 0}, New Byte() {}, ESC_e_, "ESC e", "Set fixed tab increment — — · C-69"), _
                                          New EscapeSequence(New Byte() {&H1B, &H61}, New Byte() {0}, New Byte() {}, ESC_a_, "ESC a", "Select justification — · · C-71"), _
                                          New EscapeSequence(New Byte() {&H1B, &H28, &H74, 3, 0}, New Byte() {0, 0, 0}, New Byte() {}, ESC_LP_t, "ESC ( t", "Assign character table · — · C-73"), _
                                          New EscapeSequence(New Byte() {&H1B, &H74}, New Byte() {0}, New Byte() {}, ESC_t_, "ESC t", "Select character table · · · C-77"), _
                                          New EscapeSequence(New Byte() {&H1B, &H52}, New Byte() {0}, New Byte() {}, ESC_R, "ESC R", "Select an international character set · · · C-80"), _
                                          New EscapeSequence(New Byte() {&H1B, &H26, &H0}, New Byte() {0, 0}, New Byte() {0}, ESC_AMPERSAND, "ESC &", "Define user-defined characters · · · C-84"), _
                                          New EscapeSequence(New Byte() {&H1B, &H3A, &H0}, New Byte() {0, 0}, New Byte() {}, ESC_COLON, "ESC :", "Copy ROM to RAM · · · C-89"), _
                                          New EscapeSequence(New Byte() {&H1B, &H25}, New Byte() {0}, New Byte() {}, ESC_PERCENT, "ESC %", "Select user-defined set · · · C-91"), _
                                          New EscapeSequence(New Byte() {&H1B, &H78}, New Byte() {0}, New Byte() {}, ESC_x_, "ESC x", "Select LQ or draft · · — C-93" & vbLf & "Select NLQ or draft — — · C-94"), _
                                          New EscapeSequence(New Byte() {&H1B, &H6B}, New Byte() {0}, New Byte() {}, ESC_k_, "ESC k", "Select typeface · · · C-95"), _
                                          New EscapeSequence(New Byte() {&H1B, &H58}, New Byte() {0, 0, 0}, New Byte() {}, ESC_X, "ESC X", "Select font by pitch and point · — — C-97"), _
                                          New EscapeSequence(New Byte() {&H1B, &H63}, New Byte() {0, 0}, New Byte() {}, ESC_c_, "ESC c", "Set horizontal motion index (HMI) · — — C-99"), _
                                          New EscapeSequence(New Byte() {27, 80}, New Byte() {}, New Byte() {}, ESC_P, "ESC P", "Select 10.5-point, 10-cpi · · — C-100" & vbLf & "Select 10-cpi — — · C-101"), _
                                          New EscapeSequence(New Byte() {&H1B, &H4D}, New Byte() {}, New Byte() {}, ESC_M, "ESC M", "Select 10.5-point, 12-cpi · · — C-102" & vbLf & "Select 12-cpi — — · C-103"), _
                                          New EscapeSequence(New Byte() {&H1B, &H67}, New Byte() {}, New Byte() {}, ESC_g_, "ESC g", "Select 10.5-point, 15-cpi · · — C-104" & vbLf & "Select 15-cpi — — · C-105"), _
                                          New EscapeSequence(New Byte() {&H1B, &H70}, New Byte() {0}, New Byte() {}, ESC_p_, "ESC p", "Turn proportional mode on/off · · · C-106"), _
                                          New EscapeSequence(New Byte() {&H1B, &H20}, New Byte() {0}, New Byte() {}, ESC_SP, "ESC SP", "Set intercharacter space · · · C-108"), _
                                          New EscapeSequence(New Byte() {&H1B, &H45}, New Byte() {}, New Byte() {}, ESC_E, "ESC E", "Select bold font · · · C-110"), _
                                          New EscapeSequence(New Byte() {&H1B, &H46}, New Byte() {}, New Byte() {}, ESC_F, "ESC F", "Cancel bold font · · · C-112"), _
                                          New EscapeSequence(New Byte() {&H1B, &H34}, New Byte() {}, New Byte() {}, ESC_4, "ESC 4", "Select italic font · · · C-114"), _
                                          New EscapeSequence(New Byte() {&H1B, &H35}, New Byte() {}, New Byte() {}, ESC_5, "ESC 5", "Cancel italic font · · · C-116"), _
                                          New EscapeSequence(New Byte() {&H1B, &H21}, New Byte() {0}, New Byte() {}, ESC_EXLAMATION, "ESC !", "Master select · · · C-118"), _
                                          New EscapeSequence(New Byte() {&H1B, &H47}, New Byte() {}, New Byte() {}, ESC_G, "ESC G", "Select double-strike printing · · · C-121"), _
                                          New EscapeSequence(New Byte() {&H1B, &H48}, New Byte() {}, New Byte() {}, ESC_H, "ESC H", "Cancel double-strike printing · · · C-123"), _
                                          New EscapeSequence(New Byte() {&H1B, &H2D}, New Byte() {0}, New Byte() {}, ESC_MINUS, "ESC -", "Turn underline on/off · · · C-125"), _
                                          New EscapeSequence(New Byte() {&H1B, &H28, &H2D, 3, 0, 1}, New Byte() {0, 0}, New Byte() {}, ESC_LP_MINUS, "ESC ( -", "Select line/score · · — C-127"), _
                                          New EscapeSequence(New Byte() {&H1B, &H53}, New Byte() {0}, New Byte() {}, ESC_S, "ESC S", "Select superscript/subscript printing · · · C-129"), _
                                          New EscapeSequence(New Byte() {&H1B, &H54}, New Byte() {}, New Byte() {}, ESC_T, "ESC T", "Cancel superscript/subscript printing · · · C-131"), _
                                          New EscapeSequence(New Byte() {&H1B, &H71}, New Byte() {0}, New Byte() {}, ESC_q_, "ESC q", "Select character style · · — C-133"), _
                                          New EscapeSequence(New Byte() {&HF}, New Byte() {}, New Byte() {}, SI, "SI", "Select condensed printing · · · C-134"), _
                                          New EscapeSequence(New Byte() {&H1B, &HF}, New Byte() {}, New Byte() {}, ESC_SI, "ESC SI", "Select condensed printing · · · C-136"), _
                                          New EscapeSequence(New Byte() {&H12}, New Byte() {}, New Byte() {}, DC2, "DC2", "Cancel condensed printing · · · C-138"), _
                                          New EscapeSequence(New Byte() {&HE}, New Byte() {}, New Byte() {}, SO, "SO", "Select double-width printing (one line) · · · C-140"), _
                                          New EscapeSequence(New Byte() {&H1B, &HE}, New Byte() {}, New Byte() {}, ESC_SO, "ESC SO", "Select double-width printing (one line) · · · C-142"), _
                                          New EscapeSequence(New Byte() {&H14}, New Byte() {}, New Byte() {}, DC4, "DC4", "Cancel double-width printing (one line) · · · C-144"), _
                                          New EscapeSequence(New Byte() {&H1B, &H57}, New Byte() {0}, New Byte() {}, ESC_W, "ESC W", "Turn double-width printing on/off · · · C-146"), _
                                          New EscapeSequence(New Byte() {&H1B, &H77}, New Byte() {0}, New Byte() {}, ESC_w_, "ESC w", "Turn double-height printing on/off · · · C-148"), _
                                          New EscapeSequence(New Byte() {&H1B, &H28, &H5E}, New Byte() {0, 0}, New Byte() {0}, ESC_LP_POW, "ESC ( ^", "Print data as characters · — — C-150"), _
                                          New EscapeSequence(New Byte() {&H1B, &H36}, New Byte() {}, New Byte() {}, ESC_6, "ESC 6", "Enable printing of upper control codes · · · C-151"), _
                                          New EscapeSequence(New Byte() {&H1B, &H37}, New Byte() {}, New Byte() {}, ESC_7, "ESC 7", "Enable upper control codes · · · C-153"), _
                                          New EscapeSequence(New Byte() {&H1B, &H49}, New Byte() {0}, New Byte() {}, ESC_I, "ESC I", "Enable printing of control codes — — · C-155"), _
                                          New EscapeSequence(New Byte() {&H1B, &H6D}, New Byte() {0}, New Byte() {}, ESC_m_, "ESC m", "Select printing of upper control codes — — · C-156"), _
                                          New EscapeSequence(New Byte() {&H1B, &H19}, New Byte() {0}, New Byte() {}, ESC_EM, "ESC EM", "Control paper loading/ejecting · · · C-157"), _
                                          New EscapeSequence(New Byte() {&H1B, &H55}, New Byte() {0}, New Byte() {}, ESC_U, "ESC U", "Turn unidirectional mode on/off · · · C-159"), _
                                          New EscapeSequence(New Byte() {&H1B, &H3C}, New Byte() {}, New Byte() {}, ESC_LESS, "ESC <", "Unidirectional mode (one line) · · · C-161"), _
                                          New EscapeSequence(New Byte() {&H7}, New Byte() {}, New Byte() {}, BEL, "BEL", "Beeper · · · C-163"), _
                                          New EscapeSequence(New Byte() {&H1B, &H38}, New Byte() {}, New Byte() {}, ESC_8, "ESC 8", "Disable paper-out detector — — · C-165"), _
                                          New EscapeSequence(New Byte() {&H1B, &H39}, New Byte() {}, New Byte() {}, ESC_9, "ESC 9", "Enable paper-out detector — — · C-166"), _
                                          New EscapeSequence(New Byte() {&H1B, &H73}, New Byte() {0}, New Byte() {}, ESC_s_, "ESC s", "Select low-speed mode — · · C-167"), _
                                          New EscapeSequence(New Byte() {&H1B, &H28, &H47, 1, 0}, New Byte() {0}, New Byte() {}, ESC_LP_G, "ESC ( G", "Select graphics mode · — — C-169"), _
                                          New EscapeSequence(New Byte() {&H1B, &H28, &H69, 1, 0}, New Byte() {0}, New Byte() {}, ESC_LP_i, "ESC ( i", "Select MicroWeave print mode · — — C-171"), _
                                          New EscapeSequence(New Byte() {&H1B, &H2E}, New Byte() {0, 0, 0, 0, 0, 0}, New Byte() {0}, ESC_DOT, "ESC .", "Print raster graphics · — — C-172"), _
                                          New EscapeSequence(New Byte() {&H1B, &H2E, &H2}, New Byte() {0, 0, 0, 0, 0}, New Byte() {}, ESC_DOT_2, "ESC . 2", "Enter TIFF compressed mode · — — C-175"), _
                                          New EscapeSequence(New Byte() {&H1B, &H2A}, New Byte() {0, 0, 0}, New Byte() {0}, ESC_ASTERISK, "ESC *", "Select bit image · · · C-177"), _
                                          New EscapeSequence(New Byte() {&H1B, &H3F}, New Byte() {0, 0}, New Byte() {}, ESC_QUESTIONMARK, "ESC ?", "Reassign bit-image mode · · · C-181"), _
                                          New EscapeSequence(New Byte() {&H1B, &H4B}, New Byte() {0, 0}, New Byte() {0}, ESC_K, "ESC K", "Select 60-dpi graphics · · · C-183"), _
                                          New EscapeSequence(New Byte() {&H1B, &H4C}, New Byte() {0, 0}, New Byte() {0}, ESC_L, "ESC L", "Select 120-dpi graphics · · · C-185"), _
                                          New EscapeSequence(New Byte() {&H1B, &H59}, New Byte() {0, 0}, New Byte() {0}, ESC_Y, "ESC Y", "Select 120-dpi, double-speed graphics · · · C-187"), _
                                          New EscapeSequence(New Byte() {&H1B, &H5A}, New Byte() {0, 0}, New Byte() {0}, ESC_Z, "ESC Z", "Select 240-dpi graphics · · · C-189"), _
                                          New EscapeSequence(New Byte() {&H1B, &H5E}, New Byte() {0, 0, 0}, New Byte() {0}, ESC_POW, "ESC ^", "Select 60/120-dpi, 9-pin graphics — — · C-191"), _
                                          New EscapeSequence(New Byte() {&H1B, &H72}, New Byte() {0}, New Byte() {}, ESC_r_, "ESC r", "Select printing color · · · C-193"), _
                                          New EscapeSequence(New Byte() {&H1B, &H28, &H42}, New Byte() {0, 0, 0, 0, 0, 0, 0, 0}, New Byte() {}, ESC_LP_B, "ESC ( B", "Bar code setup and print · · · C-195"), _
                                          New EscapeSequence(New Byte() {&H1B, &H40}, New Byte() {}, New Byte() {}, ESC_AT, "ESC @", "Initialize printer · · · C-198"), _
                                          New EscapeSequence(New Byte() {&H18}, New Byte() {}, New Byte() {}, CAN, "CAN", "Cancel line · · · C-200"), _
                                          New EscapeSequence(New Byte() {&H7F}, New Byte() {}, New Byte() {}, DEL, "DEL", "Delete last character in buffer · · · C-202"), _
                                          New EscapeSequence(New Byte() {&H11}, New Byte() {}, New Byte() {}, DC1, "DC1", "Select printer · · · C-204"), _
                                          New EscapeSequence(New Byte() {&H13}, New Byte() {}, New Byte() {}, DC3, "DC3", "Deselect printer · · · C-206"), _
                                          New EscapeSequence(New Byte() {&H1B, &H23}, New Byte() {}, New Byte() {}, ESC_HASH, "ESC #", "Cancel MSB control · · · C-208"), _
                                          New EscapeSequence(New Byte() {&H1B, &H3D}, New Byte() {}, New Byte() {}, ESC_EQUAL, "ESC =", "Set MSB to 0 · · · C-210"), _
                                          New EscapeSequence(New Byte() {&H1B, &H3E}, New Byte() {}, New Byte() {}, ESC_GREATER, "ESC >", "Set MSB to 1 · · · C-212"), _
                                          New EscapeSequence(New Byte() {&H1B, &H6A}, New Byte() {0}, New Byte() {}, ESC_j_, "ESC j", "Reverse paper feed — — · C-214"), _
                                          New EscapeSequence(New Byte() {&H1B, &H69}, New Byte() {0}, New Byte() {}, ESC_i_, "ESC i", "Select immediate print mode — — · C-215"), _
                                          New EscapeSequence(New Byte() {&H1B, &H79}, New Byte() {}, New Byte() {}, ESC_y_, "ESC y", "Undocumented escape")}

        ''' <summary>
        ''' Inches per unit from the last ESC ( U, that is n/3600. It stays 0 until such a command
        ''' is seen, so any ESC ( C or ESC \ met before then yields 0.
        ''' </summary>
        Private definedUnits As Single
        ''' <summary>
        ''' Set to 1/60 inch by every ESC $. In VB, / always divides in floating point, so 1 / 60 is
        ''' not truncated to 0.
        ''' </summary>
        Private defaultUnits As Single
        ''' <summary>
        ''' Page length in inches from ESC ( C, computed as its parameter times definedUnits.
        ''' </summary>
        Private pageLength As Single
        Private topMargin As Single
        Private bottomMargin As Single
        ''' <summary>
        ''' The raw parameter byte of ESC C, 0 to 255, taken as a number of lines.
        ''' </summary>
        Private pageLengthLines As Integer
        ''' <summary>
        ''' The raw parameter byte of ESC C NUL, taken as inches.
        ''' </summary>
        Private pageLengthInches As Single
        ''' <summary>
        ''' Absolute horizontal position in inches from the last ESC $; it is turned into curPos
        ''' using cpi.
        ''' </summary>
        Private horPos As Single
        ''' <summary>
        ''' The last ESC \ move, converted to inches with definedUnits; it does not change curPos.
        ''' </summary>
        Private horVertPos As Single
        Private pageLines As Integer
        ''' <summary>
        ''' Line counter within the page: each LF or CR LF adds 1 and FF resets it to 0.
        ''' </summary>
        Private curLine As Integer
        ''' <summary>
        ''' Column in tmpBuff where the next rendered byte goes. Line ends reset it to 0, and ESC $
        ''' can move it either way.
        ''' </summary>
        Private curPos As Integer

        ''' <summary>
        ''' Columns per inch used to turn ESC $ positions into buffer columns: one inch equals 30
        ''' columns.
        ''' </summary>
        Private cpi As Single = 30
        ''' <summary>
        ''' Starts as a copy of the file. Each non-zero plain text byte is overwritten at its own
        ''' offset with the byte written into the line buffer, which is translated when DtoAnsi is
        ''' False. Command bytes and ESC ( ^ payloads keep their file values. The InsertSignature
        ''' methods splice into this array.
        ''' </summary>
        Private _OEM_Data() As Byte
        ''' <summary>
        ''' An unchanged copy of the file bytes, used by the Insert437Signature methods.
        ''' </summary>
        Private _ANSI_Data() As Byte
        ''' <summary>
        ''' A third copy of the file bytes, public and writable, that the parser never changes.
        ''' </summary>
        Public OemAnsiRawData() As Byte
        Private TRDOSTOANSI As Boolean = False
        Private rawfile As String
        Private extEscapesArray() As EscapeSequence

        ''' <summary>
        ''' After parsing, holds a single element containing every flushed line.
        ''' </summary>
        Public _Strings() As String
        ''' <summary>
        ''' File offset of the last non-zero plain text byte, that is, the byte itself rather than
        ''' the position after it.
        ''' </summary>
        Private _LastTextIndex As Integer
        ''' <summary>
        ''' File offset just past the last LF, CR LF pair or FF.
        ''' </summary>
        Private _LastLineFeedIndex As Integer


        ''' <summary>
        ''' Only stores the arguments. No file is read, totalEscapes stays an empty list and the
        ''' data arrays stay Nothing, so Strings, the data properties and the Insert methods need
        ''' the three-argument constructor.
        ''' </summary>
        Sub New(ByVal rawfile As String, ByVal extEscapesArray() As EscapeSequence)
            Me.rawfile = rawfile
            Me.extEscapesArray = extEscapesArray

        End Sub

        ''' <summary>
        ''' Reads the whole file, then loops: find the sequence at filePos, let its Case skip a
        ''' payload or render text, and record the sequence in docEscapes. Plain bytes fill a line
        ''' buffer, and each LF, CR LF or FF flushes that buffer, decoded with the ANSI code page,
        ''' into totalText, which becomes Strings(0). DtoAnsi = False passes plain bytes through
        ''' TranslateDosToAnsi, while True keeps them as read. An empty file gives Strings = {""}.
        ''' </summary>
        Sub New(ByVal rawfile As String, ByVal extEscapesArray() As EscapeSequence, ByVal DtoAnsi As Boolean)

            ' Me.New has to be the first statement, so rawfile and extEscapesArray are stored
            ' before the table is built.
            Me.New(rawfile, extEscapesArray)

            ' Must come before the loop, because FindNextEscapeSequence walks totalEscapes and
            ' would find no commands in an empty list.
            UpdateTotalEscapeList(extEscapesArray)
            docEscapes.Clear()
            Using fs As New IO.FileStream(rawfile, IO.FileMode.Open, IO.FileAccess.Read)
                curLine = 0
                ' An upper bound of Length - 1 gives Length bytes. An empty file gives an empty
                ' array, and the loop below never runs.
                Dim fleBuff(fs.Length - 1) As Byte

                fs.Read(fleBuff, 0, fleBuff.Length)

                ' Three separate copies, so rewriting _OEM_Data below leaves _ANSI_Data,
                ' OemAnsiRawData and fleBuff as they were read.
                _OEM_Data = fleBuff.Clone
                _ANSI_Data = fleBuff.Clone
                OemAnsiRawData = fleBuff.Clone


                Dim filePos As Integer = 0
                Dim ch As EscapeSequence
                ' Buffer for one output line, filled with spaces first so that columns skipped by
                ' ESC $ read as blanks. EnsureCapacity grows it past 10000 bytes and keeps the
                ' space fill.
                Dim tmpBuff(9999) As Byte
                For i As Integer = 0 To tmpBuff.Length - 1
                    tmpBuff(i) = 32
                Next

                ' Grows by string concatenation, once per flushed line.
                Dim totalText As String = ""
                Dim lineText As String = ""
                Dim totalLine As String = lineText
                ' filePos only moves forward: a table match advances it past the header and
                ' parameters, and the plain-byte Case advances it by one. As long as every table
                ' header is non-empty, each pass consumes at least one byte.
                While filePos < fleBuff.Length
                    ' Reset for each sequence; only the Cases with a payload set datSize, and only
                    ' ESC * sets multiplFactor.
                    Dim datSize As Integer = 0
                    Dim multiplFactor As Integer = 1
                    Dim totalSize As Integer = 0

                    ' Returns with filePos already past the header and parameters, or with filePos
                    ' unchanged when it returns a plain byte.
                    ch = FindNextEscapeSequence(fleBuff, filePos)
                    ' With the one-byte default entries sorted last, headerBuff is set whenever
                    ' filePos is inside the buffer. In practice, then, the While test is what ends
                    ' the loop.
                    If ch Is Nothing Then
                        ' this is the end of the file
                        Exit While
                    End If


                    Select Case ch.EscapeCode
                        ' Only the header and the two parameters are consumed here; the bytes
                        ' after them are scanned as ordinary input.
                        Case EpsonEscapes.ESC_AMPERSAND

                        ' Tab lists end with a zero byte: count the bytes up to it, then consume
                        ' the list together with the zero. Example: bytes 8, 16, 0 after the
                        ' header give datSize 2 and filePos += 3. With no zero before the end,
                        ' datSize + 1 reaches one byte past the buffer, the read returns Nothing,
                        ' and the bytes are rescanned as input.
                        Case EpsonEscapes.ESC_B, EpsonEscapes.ESC_D
                            datSize = 0
                            While filePos + datSize < fleBuff.Length AndAlso fleBuff(filePos + datSize) <> 0
                                datSize += 1
                            End While
                            If ch.ReadDataFromFileBuffer(fleBuff, filePos, datSize + 1) IsNot Nothing Then
                                filePos += datSize + 1
                            End If
                        ' ESC ( ^ carries n2 * 256 + n1 text bytes after its two parameters.
                        ' Example: n1 = 5, n2 = 0 gives 5 bytes, and n1 = 0, n2 = 1 gives 256.
                        ' They are translated and placed in the line like plain text, but are not
                        ' written back into _OEM_Data.
                        Case EpsonEscapes.ESC_LP_POW
                            Dim n1 As Integer = ch.ExtraBytes(0)
                            Dim n2 As Integer = ch.ExtraBytes(1)
                            datSize = n2 * 256 + n1
                            Dim payload() As Byte = ch.ReadDataFromFileBuffer(fleBuff, filePos, datSize)
                            If payload IsNot Nothing Then
                                ch.DataBytes = payload
                                ' buff is the same array as DataBytes, so the in-place translation
                                ' changes the stored payload that is copied next. Unlike single
                                ' plain bytes, this translation happens whatever DtoAnsi is.
                                Dim buff() As Byte = ch.DataBytes
                                DOS_To_ANSI.TranslateDosToAnsi(buff)
                                EnsureCapacity(tmpBuff, curPos + datSize)
                                ' Both lengths are equal here, since the payload was read with
                                ' count datSize; curPos moves by datSize either way.
                                Array.Copy(ch.DataBytes, 0, tmpBuff, curPos, Math.Min(datSize, ch.DataBytes.Length))
                                curPos += datSize
                                filePos += datSize
                            End If

                        ' The six parameters were consumed by the match; only c4, n1 and n2 size
                        ' the raster data, which is then skipped without rendering. ESC . followed
                        ' by byte 2 matches the longer ESC_DOT_2 header first, and no Case handles
                        ' that code, so no data is skipped for it.
                        Case EpsonEscapes.ESC_DOT
                            Dim c1 As Integer = ch.ExtraBytes(0)
                            Dim c2 As Integer = ch.ExtraBytes(1)
                            Dim c3 As Integer = ch.ExtraBytes(2)
                            Dim c4 As Integer = ch.ExtraBytes(3)
                            Dim n1 As Integer = ch.ExtraBytes(4)
                            Dim n2 As Integer = ch.ExtraBytes(5)

                            ' datSize is c4 times the number of bytes needed for n2*256+n1 bits
                            ' packed eight to a byte. The \ is integer division, so the result is
                            ' truncated. Example: width 9 and c4 = 24 give (9 + 7) \ 8 =
                            ' 2, so 48 bytes.
                            datSize = c4 * ((n2 * 256 + n1 + 7) \ 8)

                            If ch.ReadDataFromFileBuffer(fleBuff, filePos, datSize) IsNot Nothing Then
                                filePos += datSize
                            End If

                        ' m sets the bytes per column: below 8 gives 1, 8 to 70 gives 3, and 71 or
                        ' more gives 6. Example: m = 39, n1 = 100, n2 = 0 gives 3 * 100 = 300
                        ' bytes skipped without rendering.
                        Case EpsonEscapes.ESC_ASTERISK
                            Dim m As Integer = ch.ExtraBytes(0)
                            Dim n1 As Integer = ch.ExtraBytes(1)
                            Dim n2 As Integer = ch.ExtraBytes(2)

                            If m < 8 Then
                                multiplFactor = 1
                            ElseIf m < 71 Then
                                multiplFactor = 3
                            Else
                                multiplFactor = 6
                            End If

                            datSize = multiplFactor * (n2 * 256 + n1)
                            If ch.ReadDataFromFileBuffer(fleBuff, filePos, datSize) IsNot Nothing Then
                                filePos += datSize
                            End If

                        ' One byte per column: n1 = &H40 and n2 = 1 give 320 bytes skipped without
                        ' rendering.
                        Case EpsonEscapes.ESC_K, EpsonEscapes.ESC_L, EpsonEscapes.ESC_Y, EpsonEscapes.ESC_Z
                            Dim n1 As Integer = ch.ExtraBytes(0)
                            Dim n2 As Integer = ch.ExtraBytes(1)
                            datSize = n2 * 256 + n1
                            If ch.ReadDataFromFileBuffer(fleBuff, filePos, datSize) IsNot Nothing Then
                                filePos += datSize
                            End If

                        ' Two bytes per column: n1 = 10 and n2 = 0 give 20 bytes skipped.
                        Case EpsonEscapes.ESC_POW
                            Dim m As Integer = ch.ExtraBytes(0)
                            Dim n1 As Integer = ch.ExtraBytes(1)
                            Dim n2 As Integer = ch.ExtraBytes(2)
                            datSize = 2 * (n2 * 256 + n1)

                            If ch.ReadDataFromFileBuffer(fleBuff, filePos, datSize) IsNot Nothing Then
                                filePos += datSize
                            End If

                        ' A length in ESC ( U units, converted to inches. Example: after ESC ( U
                        ' with n = 10, nL = &H10 and nH = &HE give 3600 * 10 / 3600 = 10 inches.
                        Case EpsonEscapes.ESC_LP_C
                            Dim nL As Integer = ch.ExtraBytes(0)
                            Dim nH As Integer = ch.ExtraBytes(1)
                            pageLength = (nH * 256 + nL) * definedUnits
                            ' The match already moved filePos past the header and parameters, so
                            ' these filePos += 0 lines consume nothing more.
                            filePos += 0

                        Case EpsonEscapes.ESC_C
                            pageLengthLines = ch.ExtraBytes(0)
                            filePos += 0

                        Case EpsonEscapes.ESC_C_NUL
                            pageLengthInches = ch.ExtraBytes(0)
                            filePos += 0

                        ' The margin commands are consumed with their parameters and change no
                        ' state.
                        Case EpsonEscapes.ESC_N
                            filePos += 0

                        Case EpsonEscapes.ESC_O
                            filePos += 0

                        Case EpsonEscapes.ESC_Q
                            filePos += 0

                        Case EpsonEscapes.ESC_LP_U
                            ' The unit is n/3600 inch, so n = 10 gives about 0.00278. n = 0 makes
                            ' every later ESC ( C and ESC \ result 0.
                            Dim n As Integer = ch.ExtraBytes(0)
                            definedUnits = n / 3600.0F
                            filePos += 0

                        ' A position n = nH * 256 + nL in 1/60 inch becomes column CInt(30 * n /
                        ' 60). Example: nL = 120, nH = 0 gives 2 inches and column 60. Moving left
                        ' lets later text overwrite earlier columns, and moving right leaves
                        ' spaces in between.
                        Case EpsonEscapes.ESC_DOLLAR
                            Dim nL As Integer = ch.ExtraBytes(0)
                            Dim nH As Integer = ch.ExtraBytes(1)
                            defaultUnits = 1 / 60
                            horPos = (nH * 256 + nL) * defaultUnits
                            curPos = CInt(cpi * horPos)
                            filePos += 0

                        ' Stores a relative move in inches using definedUnits; the text column is
                        ' not moved.
                        Case EpsonEscapes.ESC_SLASH
                            Dim nL As Integer = ch.ExtraBytes(0)
                            Dim nH As Integer = ch.ExtraBytes(1)
                            horVertPos = (nH * 256 + nL) * definedUnits
                            filePos += 0

                        ' Both the ESC ( V and ESC ( v table entries carry this code, so both land
                        ' here and consume nothing more.
                        Case EpsonEscapes.ESC_LP_V
                            filePos += 0
                        ' The tab byte is copied into the text as is, not expanded to columns; VT
                        ' below is handled the same way.
                        Case EpsonEscapes.HT
                            EnsureCapacity(tmpBuff, curPos + 1)
                            tmpBuff(curPos) = 9
                            curPos += 1

                        Case EpsonEscapes.VT
                            EnsureCapacity(tmpBuff, curPos + 1)
                            tmpBuff(curPos) = 11
                            curPos += 1

                        ' Zero bytes are consumed but neither rendered nor counted as text. Any
                        ' other byte is translated only when DtoAnsi is False, then written into
                        ' the line and back into _OEM_Data at its own file offset. _LastTextIndex
                        ' records that offset before filePos moves on.
                        Case EpsonEscapes.NO_ESCAPE_CHARACTER
                            If fleBuff(filePos) <> 0 Then
                                Dim chBuff() As Byte = {fleBuff(filePos)}
                                If Not DtoAnsi Then
                                    DOS_To_ANSI.TranslateDosToAnsi(chBuff)
                                End If
                                EnsureCapacity(tmpBuff, curPos + 1)
                                tmpBuff(curPos) = chBuff(0)
                                _OEM_Data(filePos) = chBuff(0)
                                curPos += 1
                                _LastTextIndex = filePos
                            End If
                            filePos += 1
                        ' CR followed by LF ends the line once and consumes the LF, so that LF is
                        ' not handled again as its own sequence. A lone CR is written into the
                        ' line as byte 13 and does not flush. The bounds check covers a CR that is
                        ' the last byte of the file.
                        Case EpsonEscapes.CR
                            ' Compares a byte with an enum member; this matches only because
                            ' EpsonEscapes.LF has the value 10, the line-feed byte.
                            If filePos < fleBuff.Length AndAlso fleBuff(filePos) = EpsonEscapes.LF Then
                                filePos += 1

                                EnsureCapacity(tmpBuff, curPos + 2)
                                tmpBuff(curPos) = 13
                                tmpBuff(curPos + 1) = 10
                                curPos += 2
                                ' Only the first curPos bytes are decoded, with the ANSI code
                                ' page. If ESC $ moved curPos left, text further right in the
                                ' buffer is dropped. The buffer is then refilled with spaces so
                                ' the next line starts blank.
                                totalText &= System.Text.Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage).GetString(tmpBuff, 0, curPos)
                                For i As Integer = 0 To tmpBuff.Length - 1
                                    tmpBuff(i) = 32
                                Next
                                curLine += 1
                                curPos = 0
                                _LastLineFeedIndex = filePos
                            Else
                                EnsureCapacity(tmpBuff, curPos + 1)
                                tmpBuff(curPos) = 13
                                curPos += 1
                            End If
                        ' A bare LF is flushed with CR LF appended, so every flushed line ends in
                        ' CR LF whatever the file used.
                        Case EpsonEscapes.LF
                            EnsureCapacity(tmpBuff, curPos + 2)
                            tmpBuff(curPos) = 13
                            tmpBuff(curPos + 1) = 10
                            curPos += 2
                            totalText &= System.Text.Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage).GetString(tmpBuff, 0, curPos)
                            For i As Integer = 0 To tmpBuff.Length - 1
                                tmpBuff(i) = 32
                            Next
                            curLine += 1
                            curPos = 0
                            _LastLineFeedIndex = filePos

                        ' A form feed appends byte 12 without CR LF, flushes the line and restarts
                        ' the line count at 0 for a new page.
                        Case EpsonEscapes.FF
                            EnsureCapacity(tmpBuff, curPos + 1)
                            tmpBuff(curPos) = 12
                            curPos += 1
                            totalText &= System.Text.Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage).GetString(tmpBuff, 0, curPos)
                            For i As Integer = 0 To tmpBuff.Length - 1
                                tmpBuff(i) = 32
                            Next
                            curLine = 0
                            curPos = 0
                            _LastLineFeedIndex = filePos

                            filePos += 0

                    End Select
                    ' Added for every sequence, plain bytes and zero bytes included.
                    docEscapes.Add(ch)
                End While

                ' Contains only text flushed by LF, CR LF or FF. Bytes placed after the last of
                ' those are still in tmpBuff and do not appear here.
                ReDim _Strings(0)
                _Strings(0) = totalText
            End Using
        End Sub

        ''' <summary>
        ''' Grows the buffer to the larger of size and twice the old length, filling the new slots
        ''' with spaces so unwritten columns stay blank. Example: length 10000 and size 10002 give
        ''' 20000. ByRef is required because ReDim Preserve allocates a new array, and the caller's
        ''' variable must refer to it.
        ''' </summary>
        Private Shared Sub EnsureCapacity(ByRef buffer() As Byte, ByVal size As Integer)
            If size <= buffer.Length Then
                Return
            End If
            Dim oldLength As Integer = buffer.Length
            Dim newLength As Integer = Math.Max(size, oldLength * 2)
            ReDim Preserve buffer(newLength - 1)
            For i As Integer = oldLength To newLength - 1
                buffer(i) = 32
            Next
        End Sub

        ''' <summary>
        ''' Rebuilds totalEscapes from the defaults followed by extEscArr, which may be Nothing. It
        ''' then sorts longest header first, so a longer sequence wins over a shorter one that is
        ''' its prefix: ESC_C_NUL's three-byte header is tried before ESC_C's two-byte one. External
        ''' entries are appended, not merged, so one that shares a header with a default competes
        ''' with it.
        ''' </summary>
        Private Sub UpdateTotalEscapeList(ByVal extEscArr() As EscapeSequence)
            totalEscapes = New List(Of EscapeSequence)
            For ii As Integer = 0 To defaultEscapesArray.Length - 1
                totalEscapes.Add(defaultEscapesArray(ii))
            Next
            If extEscArr IsNot Nothing Then
                For ii As Integer = 0 To extEscArr.Length - 1
                    totalEscapes.Add(extEscArr(ii))
                Next
            End If
            Dim resultsArr() As EscapeSequence = CType(totalEscapes.ToArray().Clone(), EscapeSequence())
            ' The comparer returns 0 for equal lengths, and Array.Sort is not stable, so headers
            ' of the same length keep no defined order. When two entries have the same bytes,
            ' which one matches is not fixed.
            Array.Sort(resultsArr, New EscapeSequenceComparer)
            totalEscapes.Clear()
            For ii As Integer = 0 To resultsArr.Length - 1
                totalEscapes.Add(resultsArr(ii))
            Next
        End Sub

        ''' <summary>
        ''' Tries each table entry at filePos in order. On the first whose header matches, it moves
        ''' filePos past the header and then past the entry's parameter count, and returns a new
        ''' EscapeSequence holding copies of the header, the parameters read and the template data.
        ''' If nothing matches, filePos is left alone and the bytes read by the last entry tried,
        ''' the one with the shortest header, come back as a NO_ESCAPE_CHARACTER sequence.
        ''' </summary>
        Private Function FindNextEscapeSequence(ByRef fileBuffer() As Byte, ByRef filePos As Integer) As EscapeSequence
            Dim headerBuff() As Byte = Nothing
            Dim extraBuff() As Byte = New Byte() {}

            ' ToArray builds a new array on every pass only to read the count; totalEscapes(j)
            ' below indexes the list itself.
            For j As Integer = 0 To totalEscapes.ToArray().Length - 1
                Dim _escaper As EscapeSequence = totalEscapes(j)

                ' Nothing when the header would run past the end of the buffer, so that entry is
                ' skipped.
                headerBuff = _escaper.ReadHeaderFromFileBuffer(fileBuffer, filePos)
                If headerBuff Is Nothing Then
                    Continue For
                End If
                Dim chckBuff As New CheckBuffers.ChBuffersClass
                ' AreBuffersEquals decides the match over the length of the template header.
                If chckBuff.AreBuffersEquals(_escaper.HeaderBytes, headerBuff, _escaper.HeaderBytes.Length) Then

                    If (_escaper.EscapeCode = EpsonEscapes.ESC_R) Then
                        filePos += 0
                    End If
                    filePos += _escaper.HeaderBytes.Length

                    ' When the parameters run past the end, ReadExtraFromFileBuffer returns
                    ' Nothing; filePos still advances by the parameter count, beyond the buffer
                    ' end, and the returned sequence has Nothing for ExtraBytes.
                    If (_escaper.ExtraBytes.Length > 0) Then
                        extraBuff = _escaper.ReadExtraFromFileBuffer(fileBuffer, filePos)

                        filePos += _escaper.ExtraBytes.Length

                    End If
                    ' The clones give the returned sequence arrays of its own, separate from the
                    ' template in totalEscapes, so nothing done to its arrays reaches the table.
                    Return New EscapeSequence(CType(_escaper.HeaderBytes.Clone(), Byte()), If(extraBuff Is Nothing, Nothing, CType(extraBuff.Clone(), Byte())), CType(_escaper.DataBytes.Clone(), Byte()), _escaper.EscapeCode, _escaper.strEscapeCode, _escaper.Description)
                End If
            Next
            ' if program does not end in this point, then it is char that must be printed with no escape sequence

            If headerBuff Is Nothing Then
                Return Nothing
            End If
            ' The header holds the bytes at filePos as read by the last entry tried. The
            ' constructor's plain-byte Case reads fleBuff directly instead of using them.
            Return New EscapeSequence(CType(headerBuff.Clone(), Byte()), New Byte() {}, New Byte() {}, EpsonEscapes.NO_ESCAPE_CHARACTER, EpsonEscapes.NO_ESCAPE_CHARACTER.ToString(), "")

        End Function



        ''' <summary>
        ''' Same as Insert437SignatureNLinesAfter with no added lines: the bytes replace the last
        ''' line break in ANSI_Data.
        ''' </summary>
        Public Function Insert437SignatureAutomatic(ByVal bytesToInsert() As Byte) As Byte()
            Return Insert437SignatureNLinesAfter(bytesToInsert, 0)
        End Function

        ''' <summary>
        ''' Walks back from the end of ANSI_Data over linesBefore + 1 line breaks, each a CR LF or a
        ''' lone LF, and replaces the last one reached with bytesToInsert. Example: A CR LF B CR LF
        ''' C CR LF with linesBefore = 1 gives A CR LF B, then the inserted bytes, then C CR LF.
        ''' With fewer breaks it uses the earliest one found. With none, ptr stays at the last index
        ''' and the bytes go in before the final byte.
        ''' </summary>
        Public Function Insert437SignatureNLinesBefore(ByVal bytesToInsert() As Byte, ByVal linesBefore As Integer) As Byte()
            Dim ptr As Integer = ANSI_Data.Length - 1
            Dim numCRLFbytes As Integer = 0

            Dim searchPos As Integer = ptr
            Dim foundBytes As Integer = 0
            For i As Integer = 0 To linesBefore
                If Not FindCRLF(searchPos, foundBytes, ANSI_Data) Then
                    Exit For 'no text in file! So where to insert??
                Else
                    ptr = searchPos
                    numCRLFbytes = foundBytes
                    ' Steps to before the break just found, so the next search finds the one
                    ' preceding it.
                    searchPos = searchPos - 1
                End If
            Next

            Dim stmBeforeTxt As New IO.MemoryStream

            'Copy the bytes that are Before the 437 signature
            Dim entireXML(ptr - 1) As Byte
            ' entireXML holds the ptr bytes that come before the chosen break.
            Array.Copy(ANSI_Data, 0, entireXML, 0, entireXML.Length)

            'Copy the bytes that are After the 437 signature
            Dim otherBytes(ANSI_Data.Length - (entireXML.Length + numCRLFbytes) - 1) As Byte
            ' otherBytes holds everything after the break; the break itself, numCRLFbytes long, is
            ' left out.
            Array.Copy(ANSI_Data, ptr + numCRLFbytes, otherBytes, 0, otherBytes.Length)

            'Create the final byte buffer
            stmBeforeTxt.Write(entireXML, 0, entireXML.Length)

            stmBeforeTxt.Write(bytesToInsert, 0, bytesToInsert.Length)
            stmBeforeTxt.Write(otherBytes, 0, otherBytes.Length)

            ' A fresh array is returned, and ANSI_Data is not changed.
            Return stmBeforeTxt.ToArray
        End Function

        ''' <summary>
        ''' Finds the last line break in ANSI_Data, keeps the bytes before it, writes linesAfter CR
        ''' LF pairs, then bytesToInsert, then the bytes after the break, so the original break is
        ''' replaced. Example: A CR LF B CR LF with linesAfter = 2 gives A CR LF B, CR LF CR LF,
        ''' then the inserted bytes. With no break, nothing is removed and the insertion goes before
        ''' the final byte.
        ''' </summary>
        Public Function Insert437SignatureNLinesAfter(ByVal bytesToInsert() As Byte, ByVal linesAfter As Integer) As Byte()
            Dim ptr As Integer = ANSI_Data.Length - 1
            Dim numCRLFbytes As Integer = 0
            ' The Boolean result is not checked; on failure ptr stays at the last index and
            ' numCRLFbytes stays 0.
            FindCRLF(ptr, numCRLFbytes, ANSI_Data)

            Dim stmBeforeTxt As New IO.MemoryStream

            'Copy the bytes that are Before the 437 signature
            Dim entireXML(ptr - 1) As Byte
            Array.Copy(ANSI_Data, 0, entireXML, 0, entireXML.Length)

            'Copy the bytes that are After the 437 signature
            Dim otherBytes(ANSI_Data.Length - (entireXML.Length + numCRLFbytes) - 1) As Byte
            Array.Copy(ANSI_Data, ptr + numCRLFbytes, otherBytes, 0, otherBytes.Length)

            'Create the final byte buffer
            stmBeforeTxt.Write(entireXML, 0, entireXML.Length)
            ' linesAfter = 0 gives an upper bound of -1, which is an empty array, and the If below
            ' skips writing it.
            Dim tmpCRLFbytes(2 * linesAfter - 1) As Byte
            For i As Integer = 0 To linesAfter - 1
                tmpCRLFbytes(2 * i + 0) = 13
                tmpCRLFbytes(2 * i + 1) = 10
            Next
            If linesAfter > 0 Then
                stmBeforeTxt.Write(tmpCRLFbytes, 0, tmpCRLFbytes.Length)
            End If
            stmBeforeTxt.Write(bytesToInsert, 0, bytesToInsert.Length)
            stmBeforeTxt.Write(otherBytes, 0, otherBytes.Length)

            Return stmBeforeTxt.ToArray
        End Function


        ''' <summary>
        ''' Same as InsertSignatureNLinesAfter with no added lines, working on OEM_Data.
        ''' </summary>
        Public Function InsertSignatureAutomatic(ByVal bytesToInsert() As Byte) As Byte()
            Return InsertSignatureNLinesAfter(bytesToInsert, 0)
        End Function

        ''' <summary>
        ''' The same walk as Insert437SignatureNLinesBefore, but over OEM_Data, whose plain text
        ''' bytes carry the parser's rendering while its command bytes are as read.
        ''' </summary>
        Public Function InsertSignatureNLinesBefore(ByVal bytesToInsert() As Byte, ByVal linesBefore As Integer) As Byte()
            Dim ptr As Integer = OEM_Data.Length - 1
            Dim numCRLFbytes As Integer = 0

            Dim searchPos As Integer = ptr
            Dim foundBytes As Integer = 0
            For i As Integer = 0 To linesBefore
                If Not FindCRLF(searchPos, foundBytes, OEM_Data) Then
                    Exit For 'no text in file! So where to insert??
                Else
                    ptr = searchPos
                    numCRLFbytes = foundBytes
                    searchPos = searchPos - 1
                End If
            Next

            Dim stmBeforeTxt As New IO.MemoryStream

            'Copy the bytes that are Before the 437 signature
            Dim entireXML(ptr - 1) As Byte
            Array.Copy(OEM_Data, 0, entireXML, 0, entireXML.Length)

            'Copy the bytes that are After the 437 signature
            Dim otherBytes(OEM_Data.Length - (entireXML.Length + numCRLFbytes) - 1) As Byte
            Array.Copy(OEM_Data, ptr + numCRLFbytes, otherBytes, 0, otherBytes.Length)

            'Create the final byte buffer
            stmBeforeTxt.Write(entireXML, 0, entireXML.Length)

            stmBeforeTxt.Write(bytesToInsert, 0, bytesToInsert.Length)
            stmBeforeTxt.Write(otherBytes, 0, otherBytes.Length)

            Return stmBeforeTxt.ToArray
        End Function

        ''' <summary>
        ''' The same steps as Insert437SignatureNLinesAfter, over OEM_Data instead of ANSI_Data.
        ''' </summary>
        Public Function InsertSignatureNLinesAfter(ByVal bytesToInsert() As Byte, ByVal linesAfter As Integer) As Byte()
            Dim ptr As Integer = OEM_Data.Length - 1
            Dim numCRLFbytes As Integer = 0
            FindCRLF(ptr, numCRLFbytes, OEM_Data)

            Dim stmBeforeTxt As New IO.MemoryStream

            'Copy the bytes that are Before the 437 signature
            Dim entireXML(ptr - 1) As Byte
            Array.Copy(OEM_Data, 0, entireXML, 0, entireXML.Length)

            'Copy the bytes that are After the 437 signature
            Dim otherBytes(OEM_Data.Length - (entireXML.Length + numCRLFbytes) - 1) As Byte
            Array.Copy(OEM_Data, ptr + numCRLFbytes, otherBytes, 0, otherBytes.Length)

            'Create the final byte buffer
            stmBeforeTxt.Write(entireXML, 0, entireXML.Length)
            Dim tmpCRLFbytes(2 * linesAfter - 1) As Byte
            For i As Integer = 0 To linesAfter - 1
                tmpCRLFbytes(2 * i + 0) = 13
                tmpCRLFbytes(2 * i + 1) = 10
            Next
            If linesAfter > 0 Then
                stmBeforeTxt.Write(tmpCRLFbytes, 0, tmpCRLFbytes.Length)
            End If
            stmBeforeTxt.Write(bytesToInsert, 0, bytesToInsert.Length)
            stmBeforeTxt.Write(otherBytes, 0, otherBytes.Length)

            Return stmBeforeTxt.ToArray
        End Function

        ''' <summary>
        ''' Scans data backwards from pos, inclusive, for an LF. If the byte before it is CR, pos is
        ''' set to the CR and numBytes to 2; otherwise pos points at the LF and numBytes is 1. A
        ''' lone CR does not count as a break. With no LF it returns False, leaves pos unchanged and
        ''' sets numBytes to 0. pos must be below data.Length.
        ''' </summary>
        Private Function FindCRLF(ByRef pos As Integer, ByRef numBytes As Integer, ByVal data() As Byte) As Boolean
            numBytes = 0
            Dim startIndex As Integer = pos
            For i As Integer = startIndex To 0 Step -1
                If data(i) = &HA Then
                    'check if previous one is CR
                    If i > 0 Then
                        If data(i - 1) = &HD Then
                            pos = i - 1
                            numBytes = 2
                            Return True
                        End If
                    End If
                    pos = i
                    numBytes = 1
                    Return True
                End If
            Next
            Return False
        End Function
        ''' <summary>
        ''' Returns the array itself, and _Strings is also a public field, so callers can change the
        ''' contents seen here.
        ''' </summary>
        Public ReadOnly Property Strings() As String()
            Get
                Return _Strings
            End Get
        End Property

        ''' <summary>
        ''' Returns the live array, so edits made by a caller change what the InsertSignature
        ''' methods splice.
        ''' </summary>
        Public ReadOnly Property OEM_Data() As Byte()
            Get
                Return _OEM_Data
            End Get
        End Property

        ''' <summary>
        ''' Returns the live array that the Insert437Signature methods read.
        ''' </summary>
        Public ReadOnly Property ANSI_Data() As Byte()
            Get
                Return _ANSI_Data
            End Get
        End Property

        Public ReadOnly Property LastTextIndex() As Integer
            Get
                Return _LastTextIndex
            End Get
        End Property


        ''' <summary>
        ''' Points just past the break bytes, at the start of the following line.
        ''' </summary>
        Public ReadOnly Property LastLineFeedIndex() As Integer
            Get
                Return _LastLineFeedIndex
            End Get
        End Property


    End Class

    ''' <summary>
    ''' Orders by header length, longest first, and treats equal lengths as 0. It casts both
    ''' arguments to EscapeSequence, so sorting any other type throws InvalidCastException.
    ''' </summary>
    Public Class EscapeSequenceComparer
        Implements IComparer
        ''' <summary>
        ''' Private, yet Array.Sort still reaches it through the IComparer interface.
        ''' </summary>
        Private Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            If DirectCast(x, EscapeSequence).HeaderBytes.Length > DirectCast(y, EscapeSequence).HeaderBytes.Length Then
                Return -1
            Else
                If DirectCast(x, EscapeSequence).HeaderBytes.Length < DirectCast(y, EscapeSequence).HeaderBytes.Length Then
                    Return 1
                End If
            End If
            Return 0
        End Function
    End Class


    ''' <summary>
    ''' Serves both as a table template and as a found sequence. In a template, the ExtraBytes
    ''' length gives the parameter count and the Read methods pull matching slices out of a file
    ''' buffer. In a found sequence, ExtraBytes holds the parameters read and DataBytes holds any
    ''' payload.
    ''' </summary>
    <Serializable()>
    Public Class EscapeSequence
        ''' <summary>
        ''' Start as empty arrays, but the constructor stores whatever it is given, Nothing
        ''' included.
        ''' </summary>
        Private _HeaderBytes() As Byte = {}
        Private _ExtraBytes() As Byte = {}
        Private _DataBytes() As Byte = {}

        Private _EscapeCode As Integer
        Private _strEscapeCode As String = ""

        Private _Description As String = ""


        ''' <summary>
        ''' Each Read call ReDims its buffer, which allocates a new array, so an array returned
        ''' earlier is not overwritten by a later read.
        ''' </summary>
        Private _tmpHeaderBuf() As Byte
        Private _tmpExtraBuf() As Byte
        Private _tmpDataBuf() As Byte

        ''' <summary>
        ''' Stores the arrays as given, without copying. A caller that needs independent arrays must
        ''' pass copies, as FindNextEscapeSequence does.
        ''' </summary>
        Sub New(ByVal headerBytes() As Byte, ByVal extraBytes() As Byte, ByVal dataBytes() As Byte, ByVal escapeCode As Integer, ByVal strEscCode As String, ByVal descr As String)
            _HeaderBytes = headerBytes
            _ExtraBytes = extraBytes
            _DataBytes = dataBytes

            _EscapeCode = escapeCode
            _strEscapeCode = strEscCode
            _Description = descr
        End Sub

        Public Function ReadHeaderFromFileBuffer(ByRef fileBuffer() As Byte, ByVal index As Integer) As Byte()
            ' Uses <=, so a header ending on the last byte can still match, as with the parameter
            ' and data reads. This only copies the bytes at index; the caller does the comparison.
            If (index + HeaderBytes.Length <= fileBuffer.Length) Then
                ReDim _tmpHeaderBuf(HeaderBytes.Length - 1)
            Else
                Return Nothing
            End If
            Array.Copy(fileBuffer, index, _tmpHeaderBuf, 0, HeaderBytes.Length)
            Return _tmpHeaderBuf
        End Function

        Public Function ReadExtraFromFileBuffer(ByRef fileBuffer() As Byte, ByVal index As Integer) As Byte()
            ' Parameters may end on the last byte of the buffer; if fewer bytes remain, Nothing
            ' is returned.
            If (index + ExtraBytes.Length <= fileBuffer.Length) Then
                ReDim _tmpExtraBuf(ExtraBytes.Length - 1)
            Else
                Return Nothing
            End If
            Array.Copy(fileBuffer, index, _tmpExtraBuf, 0, ExtraBytes.Length)
            Return _tmpExtraBuf
        End Function

        Public Function ReadDataFromFileBuffer(ByRef fileBuffer() As Byte, ByVal index As Integer, ByVal count As Integer) As Byte()
            ' Same bound: a payload may end exactly at the end of the buffer; a longer one returns
            ' Nothing. The callers then leave filePos unchanged, so the payload bytes are scanned
            ' as ordinary input.
            If (index + count <= fileBuffer.Length) Then
                ' count = 0 gives an upper bound of -1, an empty array, so a zero-length payload
                ' counts as a successful read rather than Nothing.
                ReDim _tmpDataBuf(count - 1)
            Else
                Return Nothing
            End If
            Array.Copy(fileBuffer, index, _tmpDataBuf, 0, count)
            Return _tmpDataBuf
        End Function

        ''' <summary>
        ''' Copies only the header bytes into txtBuffer at index and advances index by their length;
        ''' parameters and data are not written. CopyTo throws if the header does not fit after
        ''' index.
        ''' </summary>
        Public Sub WriteToTextBuffer(ByRef txtBuffer() As Byte, ByRef index As Integer)

            HeaderBytes.CopyTo(txtBuffer, index)
            index += HeaderBytes.Length
        End Sub

        ''' <summary>
        ''' Joins the hex of the header, the short name and the description with " | "; for the ESC
        ''' @ table entry this begins "1B-40 | ESC @ | Initialize printer".
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim str As String = ""
            str = BitConverter.ToString(HeaderBytes) & " | " & _
                strEscapeCode & " | " & _
                Description

            Return str
        End Function

        Public ReadOnly Property HeaderBytes() As Byte()
            Get
                Return _HeaderBytes
            End Get
        End Property

        Public ReadOnly Property ExtraBytes() As Byte()
            Get
                Return _ExtraBytes
            End Get
        End Property

        ''' <summary>
        ''' Settable so the parser can attach a payload after the match, as the ESC ( ^ case does.
        ''' </summary>
        Public Property DataBytes() As Byte()
            Get
                Return _DataBytes
            End Get
            Set(value As Byte())
                _DataBytes = value
            End Set
        End Property


        ''' <summary>
        ''' Holds an EpsonEscapes value as an Integer, which the parser's Select Case compares
        ''' against the enum members.
        ''' </summary>
        Public ReadOnly Property EscapeCode() As Integer
            Get
                Return _EscapeCode
            End Get
        End Property

        Public ReadOnly Property strEscapeCode() As String
            Get
                Return _strEscapeCode
            End Get
        End Property

        Public ReadOnly Property Description() As String
            Get
                Return _Description
            End Get
        End Property

    End Class


End Module
