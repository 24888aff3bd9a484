' Works out which of six accessory slots a point in a lithology column falls in, keeps a table of
' accessory names by numeric code, and draws accessory symbols for one depth step.
' UpdateAccessories splits each depth step into an upper and a lower half and the column width
' into three subcolumns. It stores the value on a clsLithoData item under a key such as "Uac2" or
' "Lac3". DefAccsNET takes the six slot values (uac1..uac3, lac1..lac3), places each at a fixed,
' staggered offset, and draws the symbol chosen by its short key or its number as text.
' ReturnAccessoryText reads names by numeric code, filling the table on its first call.
Imports System.Drawing.Drawing2D

Module ModAccessories
	
	''' <summary>
	''' Slots 0 to 130 (131 entries). Only codes 1–36, 51–67 and 101–127 are filled by
	''' InitAccessoryCodes, so every other index reads back Nothing. Indexes outside 0..130 throw
	''' IndexOutOfRangeException.
	''' </summary>
	Private AccessoryCodes(130) As String
	
	''' <summary>
	''' Picks one of six keys from depth and x, then writes Value into LithoItem under that key.
	''' Depth is snapped down to the start of its step, and the half it falls in gives "U" or "L".
	''' Where x lies in Left..Left+Width gives subcolumn 1, 2 or 3, at 30% and 60% of Width.
	''' Example: Depth 12.7, StepSize 0.5, Left 0, Width 1, x 0.45 gives step start 12.5, upper half
	''' (12.5..12.75), subcolumn 2, so the key is "Uac2".
	''' </summary>
	Public Sub UpdateAccessories(ByVal LithoItem As clsLithoData, ByVal x As Double, ByVal Depth As Double, ByVal Left As Double, ByVal Width As Double, ByVal StepSize As Double, ByVal Value As String)
		
		'sets the accessory element of LithoItem at this depth and position to 'value'
		
		Dim Template As String
		
		Dim curDepth, curX, Temp As Double
		
		' A zero step would make the division below meaningless, so a zero step is treated as a
		' step of 1.
		If StepSize = 0 Then StepSize = 1
		
		' Fix truncates, so this counts the whole steps above Depth. The added 0.001 lifts a
		' quotient that lands a hair below a whole number, through floating-point division, back
		' up before truncation. Example: 12.7 / 0.5 = 25.4, plus 0.001 is 25.401, which Fix turns
		' into 25.
		Temp = Fix((Depth / StepSize) + 0.001)
		
		' Start depth of the step that holds Depth; 25 steps of 0.5 give 12.5.
		curDepth = (Temp * StepSize)
		Template = ""
		' Select Case takes the first matching range, so a depth exactly at the half-step mark
		' (12.75 in the example) counts as upper. A depth matching neither range leaves Template
		' without a zone letter.
		Select Case Depth
			Case curDepth To curDepth + 0.5 * StepSize
				'upper zone
				Template = "U"
			' Lower half runs from the midpoint to the start of the next step; the +0.001 nudge
			' normally keeps Depth from reaching that end.
			Case curDepth + 0.5 * StepSize To curDepth + 1 * StepSize
				'lower zone
				Template = "L"
		End Select
		
		curX = x
		' The column is split into thirds of 30%, 30% and 40% of Width. Shared boundaries go to
		' the left subcolumn because the first matching Case wins; with Left 0 and Width 1, x =
		' 0.3 lands in subcolumn 1.
		Select Case curX
			' Each subcolumn combines the zone letter with "ac" and its number. Anything that is
			' not "L", including no zone, falls to the upper form.
			Case Left To Left + 0.3 * Width
				'subcolumn 1
				If Template = "L" Then
					Template = "Lac1"
				Else
					Template = "Uac1"
				End If
			Case Left + 0.3 * Width To Left + 0.6 * Width
				'subcolumn 2
				If Template = "L" Then
					Template = "Lac2"
				Else
					Template = "Uac2"
				End If
			' An x beyond Left + Width, or left of Left, matches no subcolumn, and Template keeps
			' only its zone letter.
			Case Left + 0.6 * Width To Left + Width
				'subcolumn 3
				If Template = "L" Then
					Template = "Lac3"
				Else
					Template = "Uac3"
				End If
		End Select
		
		'post to the object
		LithoItem.Item(Template) = Value
		
	End Sub
	
	
	''' <summary>
	''' Fills the code-to-name table. Codes are grouped: 1–36 mineral and lithologic accessories,
	''' 51–67 stringers and textures, 101–127 fossils and grains. DefAccsNET accepts the same
	''' numeric ranges as text.
	''' </summary>
	Private Sub InitAccessoryCodes()
		
		AccessoryCodes(1) = "Anhydritic"
		AccessoryCodes(2) = "Argillite"
		AccessoryCodes(3) = "Argillaceous"
		AccessoryCodes(4) = "Bentonitic"
		AccessoryCodes(5) = "Cemented Bituminous Subst."
		AccessoryCodes(6) = "Brecciated"
		AccessoryCodes(7) = "Calcareous"
		AccessoryCodes(8) = "Carbonaceous"
		AccessoryCodes(9) = "Chert Dark"
		AccessoryCodes(10) = "Chert Light"
		AccessoryCodes(11) = "Chert Tripolitic"
		AccessoryCodes(12) = "Dolomitic"
		AccessoryCodes(13) = "Feldsparthic"
		AccessoryCodes(14) = "Ferruginous Pellets"
		AccessoryCodes(15) = "Ferruginous"
		AccessoryCodes(16) = "Glauconite"
		AccessoryCodes(17) = "Gypsiferous"
		AccessoryCodes(18) = "Heavy Minerals"
		AccessoryCodes(19) = "Kaolin"
		AccessoryCodes(20) = "Minerals"
		AccessoryCodes(21) = "Nodules"
		AccessoryCodes(22) = "Phosphatic"
		AccessoryCodes(23) = "Pyritic"
		AccessoryCodes(24) = "Salt"
		AccessoryCodes(25) = "Sandy Grains"
		AccessoryCodes(26) = "Sandy"
		AccessoryCodes(27) = "Laminated Shale"
		AccessoryCodes(28) = "Siliceous"
		AccessoryCodes(29) = "Silty"
		AccessoryCodes(30) = "Tuffaceous"
		AccessoryCodes(31) = "Pebbles"
		AccessoryCodes(32) = "Coal"
		AccessoryCodes(33) = "Sideritic"
		AccessoryCodes(34) = "Micaceous"
		AccessoryCodes(35) = "Chert Tripolitic Dark"
		AccessoryCodes(36) = "Quartz"
		' The 51–60 block holds stringer types; DefAccsNET draws these as 0.2-inch-wide bands
		' rather than small squares.
		AccessoryCodes(51) = "Anhydritic stringers"
		AccessoryCodes(52) = "Dolomitic stringers"
		AccessoryCodes(53) = "Gypsum stringers"
		AccessoryCodes(54) = "Limestone stringers"
		AccessoryCodes(55) = "Marlstone Calcareous stringers"
		AccessoryCodes(56) = "Marlstone Dolomitic stringers"
		AccessoryCodes(57) = "Sandstone stringers"
		AccessoryCodes(58) = "Siltstone stringers"
		AccessoryCodes(59) = "Siderite stringers"
		AccessoryCodes(60) = "Shale stringers"
		AccessoryCodes(61) = "Earthy"
		AccessoryCodes(62) = "Chalky"
		AccessoryCodes(63) = "Lithographic"
		AccessoryCodes(64) = "Cryptocrystalline"
		AccessoryCodes(65) = "Quartzite"
		AccessoryCodes(66) = "ExtraFormational"
		AccessoryCodes(67) = "MudClasts"
		' Fossil and grain codes start at 101, leaving 68–100 empty.
		AccessoryCodes(101) = "Amphipora"
		AccessoryCodes(102) = "Belemnites"
		AccessoryCodes(103) = "Bioclastic"
		AccessoryCodes(104) = "Brachiopod"
		AccessoryCodes(105) = "Bryozoa"
		AccessoryCodes(106) = "Coral"
		AccessoryCodes(107) = "Crinoidal"
		AccessoryCodes(108) = "Echinoid"
		AccessoryCodes(109) = "Fish Remain"
		AccessoryCodes(110) = "Foraminifera"
		AccessoryCodes(111) = "Fossil"
		AccessoryCodes(112) = "Gastropod"
		AccessoryCodes(113) = "Intraclast"
		AccessoryCodes(114) = "Oolites"
		AccessoryCodes(115) = "Ootoids"
		AccessoryCodes(116) = "Ostracod"
		AccessoryCodes(117) = "Pelecypod"
		AccessoryCodes(118) = "Pellet"
		AccessoryCodes(119) = "Pisolite"
		AccessoryCodes(120) = "Plant Remain"
		AccessoryCodes(121) = "Scaphopod"
		AccessoryCodes(122) = "Skeletal"
		AccessoryCodes(123) = "Stromatoporoid"
		AccessoryCodes(124) = "Cephalopod"
		AccessoryCodes(125) = "Non Descript"
		AccessoryCodes(126) = "Laminated"
		AccessoryCodes(127) = "Plant Spores"
		
	End Sub
	
	''' <summary>
	''' False until the table has been filled once; ReturnAccessoryText uses it to fill
	''' AccessoryCodes only on its first call.
	''' </summary>
	Private bb As Boolean
	''' <summary>
	''' Returns the accessory name for a numeric code. It fills the table first if that has not
	''' happened yet, so callers need no separate set-up step. Unfilled codes such as 40 return
	''' Nothing.
	''' </summary>
	Public Function ReturnAccessoryText(ByVal index As Integer) As String
		
		If bb = False Then
			InitAccessoryCodes()
		End If
		bb = True
		' The index is used as it comes; values outside 0..130 throw rather than return a default.
		ReturnAccessoryText = AccessoryCodes(index)
		
	End Function
	
	''' <summary>
	''' Draws up to six accessory symbols for one depth step and returns the key of the last symbol
	''' drawn. The three upper slots sit one inc above y1, the three lower slots half an inc above
	''' y1, all raised by ct. Each slot value may be a short key ("anhy") or its code as text ("1").
	''' A blank or Nothing slot is skipped. An unknown value draws nothing and sets the result to
	''' "end". Coordinates are in inches.
	''' </summary>
	Public Function DefAccsNET(ByVal objGraphics As IGraphicsObject, ByVal uac1 As String, ByVal uac2 As String, ByVal uac3 As String, ByVal lac1 As String, ByVal lac2 As String, ByVal lac3 As String, ByVal x1 As Double, ByVal y1 As Double, ByVal inc As Double, ByVal incolor As Boolean) As String
		
		
		Dim defing, ac As String
		Dim w, x, y, h, d, ar, a, s, t, m, f As Double
		Dim ct As Double
		Dim xx, yy As Double
		Dim zz As Integer
		Dim u, i As Double
		Dim TextHeight As Double
		Dim pt(7) As System.Drawing.PointF
		Dim be As Double
		
		ac = ""
		ct = 0.01
		defing = ""
		
		' Every size is taken from inc. The shapes are laid out for a half-inc cell of 0.05 inch,
		' and each factor is its length in that cell scaled by (inc/2)/0.05. Example with inc =
		' 0.1: s = 0.05, t = 0.025, w = 0.02, h = 0.0125, ar = 0.0375, y = 0.03, x = 0.025 (always
		' s/2), a = 0.04, d = 0.018.
		s = inc / 2
		t = inc / 4
		w = (inc / 2) * 0.02 / 0.05
		h = (inc / 2) * 0.0125 / 0.05
		ar = (inc / 2) * 0.0375 / 0.05
		y = (inc / 2) * 0.03 / 0.05
		x = (inc / 2) * 0.025 / 0.05
		a = (inc / 2) * 0.04 / 0.05
		m = (inc / 2) * 0.07 / 0.05
		f = (inc / 2) * 0.15 / 0.05
		d = (inc / 2) * 0.018 / 0.05
		
		' Switches the drawing object to inches, so every offset and size here is in inches.
		objGraphics.DrawingUnits = GraphicsUnit.Inch
		
		' One pass per slot: 1–3 are uac1..uac3 on the upper row, 4–6 are lac1..lac3 on the lower
		' row. xx and yy are set fresh at the start of each pass, so a case that shifts them only
		' moves its own symbol.
		For zz = 1 To 6
			Select Case zz
				Case 1 ' zone 01
					' Upper slots are 0.1875 inch apart (0.0875, 0.275, 0.4625). The lower slots
					' use the same spacing shifted right by half of it (0.18125 = 0.0875 +
					' 0.09375), which staggers the two rows.
					xx = 0.0875 + x1
					yy = y1 - inc - ct
					ac = uac1
				Case 2 ' zone 02
					xx = 0.275 + x1
					yy = y1 - inc - ct
					ac = uac2
				Case 3 ' zone 03
					xx = 0.4625 + x1
					yy = y1 - inc - ct
					ac = uac3
				Case 4 ' zone 04
					xx = 0.18125 + x1
					yy = y1 - (inc / 2) - ct
					ac = lac1
				Case 5 ' zone 05
					xx = 0.36875 + x1
					yy = y1 - (inc / 2) - ct
					ac = lac2
				Case 6 ' zone 06
					xx = 0.55625 + x1
					yy = y1 - (inc / 2) - ct
					ac = lac3
			End Select
			' Nothing and all-blank slots are skipped without drawing or touching the return
			' value.
			If ac Is Nothing Then
			ElseIf ac.Trim = "" Then
			Else
					' Resets pen, brush, width and style before each symbol, because several cases
					' below leave a wider line or another brush colour behind.
					objGraphics.PenColor = Color.Black
					objGraphics.BrushColor = Color.Black
					objGraphics.LineWidth = 1
					objGraphics.LineStyle = DashStyle.Solid
					
					' Matching is on the exact key or number text; anything else reaches Case
					' Else.
					Select Case ac
						Case "anhy", "1"
							'Anhydritic
							defing = "anhy"
							' Most symbols first paint a white s-by-s square at (xx, yy), which
							' also resets pen and brush to black. They then draw black strokes
							' inside that square using the scaled lengths above.
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx + h, yy + s, xx + ar, yy)
							objGraphics.Line(xx + h + w, yy + s, xx + ar + w, yy)
						Case "argillite", "2"
							'Argillite
							defing = "argillite"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx + h, yy + s, xx + ar, yy)
						Case "arg", "3"
							'Argillaceous
							defing = "arg"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx, yy + x, xx + s, yy + x)
						Case "bent", "4"
							'Bentonitic
							defing = "bent"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							' Letter symbols use a size of half of inc times 72, the number of
							' points in an inch; inc = 0.1 gives 3.6. The small negative y offsets
							' lift each glyph to sit in its square.
							objGraphics.DrawString(xx, yy - 0.01, xx + 0.15, yy + 0.15, "B", 0.5 * inc * 72)
						Case "CemBitSub", "5"
							'Cemented Bituminous Substance
							defing = "CemBitSub"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							' Draws a close-spaced run of parallel slanted strokes every 0.002
							' inch across a fixed 0.04-inch span. The start and spacing do not
							' scale with inc, while the slant (x across, a down) does.
							For be = xx + 0.01 To xx + 0.05 Step 0.002
								objGraphics.Line(be, yy + 0.02, be + x, yy + 0.02 + a)
							Next be
						Case "brecc", "6"
							'brecciated
							defing = "brecc"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							TextHeight = 0.04
							' Traces a closed, stepped outline from fixed offsets (TextHeight is a
							' fixed 0.04 here). It is not scaled by inc.
							objGraphics.Line(xx + 0.07222222222222222, yy + TextHeight * 1.75, xx + 0.044444444444444446, yy + TextHeight * 1.75)
							objGraphics.Line(xx + 0.044444444444444446, yy + TextHeight * 1.75, xx + 0.044444444444444446, yy + TextHeight * 1.65)
							objGraphics.Line(xx + 0.044444444444444446, yy + TextHeight * 1.65, xx + 0.016666666666666666, yy + TextHeight * 1.65)
							objGraphics.Line(xx + 0.016666666666666666, yy + TextHeight * 1.65, xx + 0.016666666666666666, yy + TextHeight * 1.5)
							objGraphics.Line(xx + 0.016666666666666666, yy + TextHeight * 1.5, xx + 0.03333333333333333, yy + TextHeight * 1.5)
							objGraphics.Line(xx + 0.03333333333333333, yy + TextHeight * 1.5, xx + 0.03333333333333333, yy + TextHeight * 1.25)
							objGraphics.Line(xx + 0.03333333333333333, yy + TextHeight * 1.25, xx + 0.07222222222222222, yy + TextHeight * 1.25)
							objGraphics.Line(xx + 0.07222222222222222, yy + TextHeight * 1.25, xx + 0.07222222222222222, yy + TextHeight * 1.75)
						Case "calc", "7"
							'Calcareous
							defing = "calc"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx, yy + a, xx + a, yy + a)
							objGraphics.Line(xx + w, yy + a, xx + w, yy)
						Case "carb", "8"
							'Carbonaceous
							defing = "carb"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							' The filled flag True fills the whole square black over the white
							' background just painted.
							objGraphics.Rectangle(xx, yy, xx + s, yy + s, True)
						Case "chertDK", "9"
							'Chert (dark)
							defing = "chertDK"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							' Fills a triangle with vertical strokes. Moving be from the left edge
							' to the centre (x = s/2), each stroke rises twice its distance from
							' xx. The second stroke mirrors it from the right edge, so the apex
							' meets at (xx + x, yy). With inc = 0.1 the 0.002 step gives about 13
							' strokes per side.
							For be = xx To xx + x Step 0.002
								objGraphics.Line(be, yy - (2 * Math.Abs(xx - be)) + s, be, yy + s)
								objGraphics.Line(xx + s - Math.Abs(be - xx), yy - (2 * Math.Abs(xx - be)) + s, xx + s - Math.Abs(xx - be), yy + s)
							Next be
						Case "chertLT", "10"
							'Chert (light)
							defing = "chertLT"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx, yy + s, xx + s, yy + s)
							objGraphics.Line(xx + s, yy + s, xx + x, yy)
							objGraphics.Line(xx + x, yy, xx, yy + s)
						Case "chertTP", "11"
							'Chert (tripolitic)
							defing = "chertTP"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx, yy + s, xx + s, yy + s)
							objGraphics.Line(xx + s, yy + s, xx + x, yy)
							objGraphics.Line(xx + x, yy, xx, yy + s)
							' Same triangle as light chert, with the square's border added by
							' passing False, the unfilled form of Rectangle.
							objGraphics.Rectangle(xx, yy, xx + s, yy + s, False)
						Case "dol", "12"
							'Dolomitic
							defing = "dol"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx, yy + s, xx + s, yy + s)
							objGraphics.Line(xx + h, yy + s, xx + ar, yy)
						Case "feld", "13"
							defing = "feld"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx + x, yy, xx + x, yy + s)
							objGraphics.Line(xx, yy + x, xx + s, yy + x)
						Case "ferrpell", "14"
							defing = "ferrpell"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							' A filled circle spanning the full s-by-s square.
							objGraphics.Circle(xx, yy, xx + s, yy + s, 0, 360, True)
						Case "ferr", "15"
							defing = "ferr"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx, yy + s, xx + s, yy + s)
							objGraphics.Line(xx + h, yy, xx + y, yy + s)
						Case "glau", "16"
							defing = "glau"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx, yy + x, xx + h, yy)
							objGraphics.Line(xx + h, yy, xx + x, yy + x)
							objGraphics.Line(xx + x, yy + x, xx + ar, yy + s)
							objGraphics.Line(xx + ar, yy + s, xx + s, yy + x)
						Case "gypsum", "17"
							defing = "gypsum"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx, yy, xx + x, yy + s)
							objGraphics.Line(xx + x, yy, xx + s, yy + s)
						Case "hvymin", "18"
							defing = "hvymin"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Rectangle(xx, yy, xx + x, yy + x, True)
							objGraphics.Line(xx + x, yy, xx + x, yy + s)
						Case "kao", "19"
							defing = "kao"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.DrawString(xx, yy - 0.01, xx + 0.15, yy + 0.15, "K", 0.5 * inc * 72)
						Case "minxl", "20"
							defing = "minxl"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx + h, yy + x, xx + ar, yy + x)
							objGraphics.Line(xx + h, yy, xx + ar, yy + s)
							objGraphics.Line(xx + h, yy + s, xx + ar, yy)
						Case "nodules", "21"
							defing = "nodules"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							' Three filled dots 0.016 inch across, centred at (h,h), (y,h) and
							' (x,y) inside the square; the dot size does not scale with inc.
							objGraphics.Circle(xx + h - 0.008, yy + h - 0.008, xx + h + 0.008, yy + h + 0.008, 0, 360, True)
							objGraphics.Circle(xx + y - 0.008, yy + h - 0.008, xx + y + 0.008, yy + h + 0.008, 0, 360, True)
							objGraphics.Circle(xx + x - 0.008, yy + y - 0.008, xx + x + 0.008, yy + y + 0.008, 0, 360, True)
						Case "phos", "22"
							defing = "phos"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							' u is one eighth of x. For i = 1..4, pairs of vertical strokes at i·u
							' and (9−i)·u, centred on yy + x, grow to 2·i·u tall, so each half of
							' the square gets a lens shape peaking at its middle. The second pair
							' repeats this shifted right by x. Example inc = 0.1: u = 0.003125,
							' the tallest stroke is 0.025.
							u = x / 8
							For i = 1 To 4
								objGraphics.Line(xx + (i * u), yy + x + (i * u), xx + (i * u), yy + x - (i * u))
								objGraphics.Line(xx + ((9 - i) * u), yy + x + (i * u), xx + ((9 - i) * u), yy + x - (i * u))
								objGraphics.Line(xx + x + (i * u), yy + x + (i * u), xx + x + (i * u), yy + x - (i * u))
								objGraphics.Line(xx + x + ((9 - i) * u), yy + x + (i * u), xx + x + ((9 - i) * u), yy + x - (i * u))
							Next i
						Case "pyr", "23"
							defing = "pyr"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.DrawString(xx, yy - 0.04, xx + 0.15, yy + 0.15, "p", 0.5 * inc * 72)
						Case "salt", "24"
							defing = "salt"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Rectangle(xx, yy, xx + s, yy + s, False)
							objGraphics.Line(xx + x, yy, xx + x, yy + s)
							objGraphics.Line(xx, yy + x, xx + s, yy + x)
						Case "sdygrns", "25"
							defing = "sdygrns"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							' An unfilled circle of radius w centred in the square, at (x, x).
							objGraphics.Circle(xx + x - w, yy + x - w, xx + x + w, yy + x + w, 0, 360, False)
						Case "sdy", "26"
							defing = "sdy"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Rectangle(xx + y, yy, xx + s, yy + w, True)
							objGraphics.Rectangle(xx, yy + y, xx + w, yy + s, True)
						Case "shllam", "27"
							defing = "shllam"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx, yy + x, xx + s, yy + x)
						Case "sil", "28"
							defing = "sil"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx, yy + ar, xx + x, yy)
							objGraphics.Line(xx + x, yy, xx + s, yy + ar)
						Case "slty", "29"
							defing = "slty"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							' Two filled 0.03-inch blocks at fixed offsets that do not scale with
							' inc.
							objGraphics.Rectangle(xx, yy + 0.02, xx + 0.03, yy + 0.05, True)
							objGraphics.Rectangle(xx + 0.05, yy + 0.02, xx + 0.08, yy + 0.05, True)
						Case "tuff", "30"
							defing = "tuff"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx + h, yy, xx + x, yy + s)
							objGraphics.Line(xx + x, yy + s, xx + ar, yy)
						Case "pbls", "31"
							defing = "pbls"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							' Moves to a quarter inc down and 0.025 right, then draws three
							' 0.04-inch rings 0.025 apart. The shift is local to this slot because
							' the loop resets xx and yy.
							yy = yy + (inc / 4)
							xx = xx + (2 * 0.05 / 4)
							objGraphics.Circle(xx - 0.02, yy - 0.02, xx + 0.02, yy + 0.02, 0, 360, False)
							objGraphics.Circle(xx + 0.05 - 0.02, yy - 0.02, xx + 0.05 + 0.02, yy + 0.02, 0, 360, False)
							objGraphics.Circle(xx + (0.05 / 2) - 0.02, yy - 0.02, xx + (0.05 / 2) + 0.02, yy + 0.02, 0, 360, False)
						Case "coal", "32"
							defing = "coal"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							' Drops the fixed 0.1 × 0.04 black bar an eighth of inc below the slot
							' top.
							yy = yy + (inc / 8)
							objGraphics.Rectangle(xx, yy, xx + 0.1, yy + 0.04, True)
						Case "sid", "33"
							defing = "sid"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx, yy + s, xx + s, yy + s)
							objGraphics.Line(xx + s, yy + s, xx, yy)
						Case "mica", "34"
							defing = "mica"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.DrawString(xx, yy, xx + s, yy + s, "M", 0.5 * inc * 72)
						Case "chttrpdk", "35"
							defing = "chttrpdk"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							' Dark-chert triangle fill as in the "chertDK" case, then the square's
							' outline.
							For be = xx To xx + x Step 0.002
								objGraphics.Line(be, yy - (2 * Math.Abs(xx - be)) + s, be, yy + s)
								objGraphics.Line(xx + s - Math.Abs(be - xx), yy - (2 * Math.Abs(xx - be)) + s, xx + s - Math.Abs(xx - be), yy + s)
							Next be
							objGraphics.Rectangle(xx, yy, xx + s, yy + s, False)
						Case "qtz", "36"
							defing = "qtz"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.DrawString(xx, yy - 0.02, xx + 0.15, yy + 0.15, "Q", 0.5 * inc * 72)
						Case "anhys", "51"
							'Anhydritic stringers
							defing = "anhys"
							' Stringer symbols skip the white square and draw a band 0.2 wide and
							' t (a quarter inc) tall. When incolor is True the band is first
							' filled with the stringer's colour.
							If incolor = True Then
								objGraphics.BrushColor = System.Drawing.Color.FromArgb(255, 128, 64, 0)
								objGraphics.Rectangle(xx, yy, xx + 0.2, yy + t, True)
							End If
							' Top and bottom edges of the band, then evenly placed slanted ticks
							' across it.
							objGraphics.Line(xx, yy, xx + 0.2, yy)
							objGraphics.Line(xx, yy + t, xx + 0.2, yy + t)
							objGraphics.Line(xx + 0.0375 + 0.008, yy, xx + 0.0375 - 0.008, yy + t)
							objGraphics.Line(xx + 0.075 + 0.008, yy, xx + 0.075 - 0.008, yy + t)
							objGraphics.Line(xx + 0.1125 + 0.008, yy, xx + 0.1125 - 0.008, yy + t)
						Case "dols", "52"
							'dolomite stringers
							defing = "dols"
							If incolor = True Then
								objGraphics.BrushColor = System.Drawing.Color.FromArgb(255, 255, 0, 255)
								objGraphics.Rectangle(xx, yy, xx + 0.2, yy + t, True)
							End If
							objGraphics.Line(xx, yy, xx + 0.2, yy)
							objGraphics.Line(xx, yy + t, xx + 0.2, yy + t)
							objGraphics.Line(xx + 0.048 + 0.008, yy, xx + 0.048 - 0.008, yy + t)
							objGraphics.Line(xx + 0.096 + 0.008, yy, xx + 0.096 - 0.008, yy + t)
						Case "gyps", "53"
							'gypsum stringers
							defing = "gyps"
							If incolor = True Then
								objGraphics.BrushColor = System.Drawing.Color.FromArgb(255, 64, 0, 64)
								objGraphics.Rectangle(xx, yy, xx + 0.2, yy + t, True)
							End If
							objGraphics.Line(xx, yy, xx + 0.2, yy)
							objGraphics.Line(xx, yy + t, xx + 0.2, yy + t)
							For i = 0 To 3
								objGraphics.Line(xx + (i * 0.0375), yy, xx + ((i + 1) * 0.0375), yy + t)
							Next i
						Case "lss", "54"
							'limestone stringers
							defing = "lss"
							If incolor = True Then
								objGraphics.BrushColor = System.Drawing.Color.FromArgb(255, 0, 0, 255)
								objGraphics.Rectangle(xx, yy, xx + 0.2, yy + t, True)
							End If
							objGraphics.Line(xx, yy, xx + 0.2, yy)
							objGraphics.Line(xx, yy + t, xx + 0.2, yy + t)
							objGraphics.Line(xx + 0.048, yy, xx + 0.048, yy + t)
							objGraphics.Line(xx + 0.096, yy, xx + 0.096, yy + t)
						Case "cmrls", "55"
							'marlstone calcareous stringers
							defing = "cmrls"
							If incolor = True Then
								objGraphics.BrushColor = System.Drawing.Color.FromArgb(255, 255, 255, 255)
								objGraphics.Rectangle(xx, yy, xx + 0.2, yy + t, True)
							End If
							objGraphics.Line(xx, yy, xx + 0.2, yy)
							objGraphics.Line(xx + 0.048, yy, xx + 0.048, yy + t)
							objGraphics.Line(xx + 0.096, yy, xx + 0.096, yy + t)
						Case "dmrls", "56"
							'marlstone dolomitic stringers
							defing = "dmrls"
							If incolor = True Then
								objGraphics.BrushColor = System.Drawing.Color.FromArgb(255, 255, 255, 255)
								objGraphics.Rectangle(xx, yy, xx + 0.2, yy + t, True)
							End If
							objGraphics.Line(xx, yy, xx + 0.2, yy)
							objGraphics.Line(xx + 0.048 + 0.008, yy, xx + 0.048 - 0.008, yy + t)
							objGraphics.Line(xx + 0.096 + 0.008, yy, xx + 0.096 - 0.008, yy + t)
						Case "sdys", "57"
							'sandstone stringers
							defing = "sdys"
							If incolor = True Then
								objGraphics.BrushColor = System.Drawing.Color.FromArgb(255, 255, 255, 0)
								objGraphics.Rectangle(xx, yy, xx + 0.2, yy + t, True)
							End If
							objGraphics.Rectangle(xx, yy, xx + 0.2, yy + t, False)
							' The thicker line and black brush stay set only until the next slot's
							' reset at the top of the loop.
							objGraphics.LineWidth = 2
							objGraphics.BrushColor = Color.Black
							objGraphics.Rectangle(xx + 0.025, yy + 0.025, xx + 0.055, yy + 0.025 + 0.02, True)
							objGraphics.Rectangle(xx + 0.075, yy + 0.025, xx + 0.125, yy + 0.025 + 0.02, True)
						Case "slts", "58"
							'siltstone stringers
							defing = "slts"
							If incolor = True Then
								objGraphics.BrushColor = System.Drawing.Color.FromArgb(255, 255, 128, 0)
								objGraphics.Rectangle(xx, yy, xx + 0.2, yy + t, True)
							End If
							objGraphics.Rectangle(xx, yy, xx + 0.2, yy + t, False)
							objGraphics.LineWidth = 2
							objGraphics.BrushColor = Color.Black
							objGraphics.Rectangle(xx, yy + 0.005, xx + 0.03, yy + 0.035, True)
							objGraphics.Rectangle(xx + (3 * 0.02), yy + 0.005, xx + 0.09, yy + 0.035, True)
							objGraphics.Rectangle(xx + (6 * 0.02), yy + 0.03, xx + 0.15, yy + 0.06, True)
							objGraphics.Rectangle(xx + (8 * 0.02), yy + 0.03, xx + 0.18, yy + 0.06, True)
						Case "sids", "59"
							'sideritic stringers
							defing = "sids"
							If incolor = True Then
								objGraphics.BrushColor = System.Drawing.Color.FromArgb(255, 128, 64, 0)
								objGraphics.Rectangle(xx, yy, xx + 0.2, yy + t, True)
							End If
							objGraphics.Line(xx, yy, xx + 0.2, yy)
							' The lower edge stops at 0.15 rather than spanning the full 0.2 band,
							' and the ticks slant the opposite way to the dolomitic ones.
							objGraphics.Line(xx, yy + t, xx + 0.15, yy + t)
							objGraphics.Line(xx + 0.048 + 0.008, yy + t, xx + 0.048 - 0.008, yy)
							objGraphics.Line(xx + 0.096 + 0.008, yy + t, xx + 0.096 - 0.008, yy)
						Case "shint", "60"
							'shale laminations
							defing = "shint"
							If incolor = True Then
								objGraphics.BrushColor = System.Drawing.Color.FromArgb(180, 180, 180)
								objGraphics.Rectangle(xx, yy, xx + 0.2, yy + t, True)
							End If
							' A single line through the middle of the band, at t/2.
							objGraphics.Line(xx, yy + (t / 2), xx + 0.2, yy + (t / 2))
						Case "earthy", "61"
							'earthy
							defing = "earthy"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							' Uses 0.7 rather than 0.5 of inc for the size, with the text box
							' pulled further up and left, so the lowercase glyph reads at a
							' similar height.
							objGraphics.DrawString(xx - 0.01, yy - 0.05, xx + 0.15, yy + 0.15, "e", 0.7 * inc * 72)
						Case "chalky", "62"
							'chalky
							defing = "chalky"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.DrawString(xx + 0.01, yy - 0.01, xx + 0.15, yy + 0.15, "C", 0.5 * inc * 72)
						Case "lithograph.", "63"
							'lithographic
							defing = "lithograph."
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.DrawString(xx + 0.01, yy - 0.01, xx + 0.15, yy + 0.15, "L", 0.5 * inc * 72)
						Case "crypto", "64"
							'cryptocrystalline
							defing = "crypto"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							' The text box is 0.3 wide instead of 0.15 to fit two characters.
							objGraphics.DrawString(xx - 0.01, yy - 0.015, xx + 0.3, yy + 0.15, "cx", 0.5 * inc * 72)
						Case "qtzite", "65"
							'quartzite
							Dim yellow As Color = System.Drawing.Color.FromArgb(240, 240, 0)
							' Draws a filled eight-point polygon with no white square. ypos and
							' yoff set the vertical placement: each Y is ypos − yoff × factor, so
							' factor 1.75 gives yy − 0.19 + 0.2975 = yy + 0.1075.
							Dim ypos = (yy - 0.19)
							Dim swidth = 1.2
							defing = "qtzite"
							objGraphics.PenColor = Color.Black
							Dim x2 As Double
							Dim yoff = -0.17
							Dim xoff = -(2 / 90)
							x2 = xx + xoff
							' X positions are x2 plus swidth × n / 180, n being 20, 15, 10 or 13.
							' They trace the same step pattern as the brecciated outline, 1.2
							' times wider; pt(0).X works out to about xx + 0.111.
							pt(0).X = x2 + (swidth * 20 / 180)
							pt(0).Y = ypos - yoff * 1.75
							pt(1).X = x2 + (swidth * 15 / 180)
							pt(1).Y = ypos - yoff * 1.75
							pt(2).X = x2 + (swidth * 15 / 180)
							pt(2).Y = ypos - yoff * 1.65
							pt(3).X = x2 + (swidth * 10 / 180)
							pt(3).Y = ypos - yoff * 1.65
							pt(4).X = x2 + (swidth * 10 / 180)
							pt(4).Y = ypos - yoff * 1.5
							pt(5).X = x2 + (swidth * 13 / 180)
							pt(5).Y = ypos - yoff * 1.5
							pt(6).X = x2 + (swidth * 13 / 180)
							pt(6).Y = ypos - yoff * 1.25
							pt(7).X = x2 + (swidth * 20 / 180)
							pt(7).Y = ypos - yoff * 1.25
							' Draws the polygon with the colour, then again with False, the flag
							' the other calls here pass for unfilled shapes, so the fill gets a
							' black edge.
							objGraphics.Polygon(pt, yellow)
							objGraphics.Polygon(pt, False)
						Case "xform", "66"
							'Extra-Formational Coding
							Dim fill As Color = System.Drawing.Color.FromArgb(215, 215, 215)
							' Same stepped polygon and placement as quartzite, filled light grey
							' instead of yellow.
							Dim ypos = (yy - 0.19)
							Dim swidth = 1.2
							defing = "xform"
							objGraphics.PenColor = Color.Black
							Dim x2 As Double
							Dim yoff = -0.17
							Dim xoff = -(2 / 90)
							x2 = xx + xoff
							pt(0).X = x2 + (swidth * 20 / 180)
							pt(0).Y = ypos - yoff * 1.75
							pt(1).X = x2 + (swidth * 15 / 180)
							pt(1).Y = ypos - yoff * 1.75
							pt(2).X = x2 + (swidth * 15 / 180)
							pt(2).Y = ypos - yoff * 1.65
							pt(3).X = x2 + (swidth * 10 / 180)
							pt(3).Y = ypos - yoff * 1.65
							pt(4).X = x2 + (swidth * 10 / 180)
							pt(4).Y = ypos - yoff * 1.5
							pt(5).X = x2 + (swidth * 13 / 180)
							pt(5).Y = ypos - yoff * 1.5
							pt(6).X = x2 + (swidth * 13 / 180)
							pt(6).Y = ypos - yoff * 1.25
							pt(7).X = x2 + (swidth * 20 / 180)
							pt(7).Y = ypos - yoff * 1.25
							objGraphics.Polygon(pt, fill)
							objGraphics.Polygon(pt, False)
						Case "mclast", "67"
							'Mud Clasts
							defing = "mclast"
							' Two thick horizontal dashes: the left half at mid-height, the right
							' half 0.03 lower. The whole symbol is shifted 0.02 right, a shift
							' that lasts only for this slot.
							Dim center As Double = s / 2
							Dim xoff = 0.02
							xx = xx + xoff
							Dim width1 = s / 2
							' Width 3 persists only until the per-slot reset at the next pass.
							objGraphics.LineWidth = 3
							objGraphics.Line(xx, yy + center, xx + width1, yy + center)
							objGraphics.Line(xx + width1, yy + center + 0.03, xx + s, yy + center + 0.03)
							
							
						Case "amph", "101"
							'amphipora
							defing = "amph"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx, yy + 0.012, xx + s, yy + 0.012)
							objGraphics.Line(xx, yy + s - 0.012, xx + s, yy + s - 0.012)
							objGraphics.Rectangle(xx + h, yy + 0.012, xx + ar, yy + s - 0.012, True)
						Case "belm", "102"
							'belemnites
							defing = "belm"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx, yy + h, xx + s, yy + h)
							objGraphics.Line(xx + s, yy + h, xx + x, yy + ar)
							objGraphics.Line(xx + x, yy + ar, xx + h, yy + x)
							objGraphics.Line(xx + h, yy + x, xx + h, yy + h)
						Case "biocl", "103"
							'bioclastic'
							defing = "biocl"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							' Half of a circle of radius w around (x, y), drawn with the 180, 180
							' angle pair used for the other half-circle symbols here.
							objGraphics.Circle(xx + x - w, yy + y - w, xx + x + w, yy + y + w, 180, 180, False)
						Case "brac", "104"
							'brachiopod
							defing = "brac"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							' Written as x − x and x + x, this is a circle of radius x centred in
							' the square, spanning the whole cell. The two quarter arcs are
							' centred on the top corners.
							objGraphics.Circle(xx + x - x, yy + x - x, xx + x + x, yy + x + x, 0, 180, False)
							objGraphics.Circle(xx - x, yy - x, xx + x, yy + x, 0, 90, False)
							objGraphics.Circle(xx + s - x, yy - x, xx + s + x, yy + x, 90, 90, False)
						Case "bryoz", "105"
							'bryozoa
							defing = "bryoz"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx + x, yy + s, xx + x, yy + x)
							objGraphics.Circle(xx + ar - h, yy + x - h, xx + ar + h, yy + x + h, 180, 180, False)
							objGraphics.Circle(xx + h - h, yy + x - h, xx + h + h, yy + x + h, 180, 180, False)
						Case "coral", "106"
							'coral
							defing = "coral"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							' A seven-segment open outline built from d and x. d = 0.018 at inc =
							' 0.1 keeps it inside the 0.05 square, as d + x = 0.043.
							objGraphics.Line(xx + d + x, yy + s, xx + d + x, yy + d)
							objGraphics.Line(xx + d + x, yy + d, xx + h, yy)
							objGraphics.Line(xx + h, yy, xx, yy)
							objGraphics.Line(xx, yy, xx, yy + x)
							objGraphics.Line(xx, yy + x, xx + d, yy + d)
							objGraphics.Line(xx + d, yy + d, xx + d + x, yy + x)
							objGraphics.Line(xx + d + x, yy + x, xx + d + x, yy + s)
						Case "crin", "107"
							'crinoidal
							defing = "crin"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Circle(xx, yy, xx + s, yy + s, 0, 360, False)
							objGraphics.Rectangle(xx + w, yy + w, xx + y, yy + y, True)
						Case "echin", "108"
							'echinoid'
							defing = "echin"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx + x, yy + h, xx + h, yy)
							objGraphics.Line(xx + h, yy, xx, yy + h)
							objGraphics.Line(xx, yy + h, xx + x, yy + s)
							objGraphics.Line(xx + x, yy + s, xx + s, yy + h)
							objGraphics.Line(xx + s, yy + h, xx + ar, yy)
							objGraphics.Line(xx + ar, yy, xx + x, yy + h)
						Case "fsrem", "109"
							'fish remain'
							defing = "fsrem"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx + s, yy, xx + h, yy + s)
							objGraphics.Line(xx + h, yy + s, xx, yy + x)
							objGraphics.Line(xx, yy + x, xx + h, yy)
							objGraphics.Line(xx + h, yy, xx + s, yy + s)
						Case "pellets", "110"
							'Pellets
							defing = "pellets"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							' A circle from 0.01 inch to a inside the square, with short diagonal
							' ticks off two opposite corners.
							objGraphics.Circle(xx + 0.01, yy + 0.01, xx + a, yy + a, 0, 360, False)
							objGraphics.Line(xx, yy + s, xx + h, yy + ar)
							objGraphics.Line(xx + ar, yy + h, xx + s, yy)
						Case "fos", "111"
							'fossil'
							defing = "fos"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.DrawString(xx, yy - 0.01, xx + s, yy + inc, "F", 0.5 * inc * 72)
						Case "gast", "112"
							'gastropod'
							defing = "gast"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx + x, yy, xx, yy + ar)
							objGraphics.Line(xx, yy + ar, xx + x, yy + s)
							objGraphics.Line(xx + x, yy + s, xx + s, yy + ar)
							objGraphics.Line(xx + s, yy + ar, xx + x, yy)
							objGraphics.Line(xx + x, yy + s, xx + ar, yy + x)
						Case "intcl", "113"
							'intraclast'
							defing = "intcl"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx + h, yy + h, xx + x, yy + x)
							objGraphics.Line(xx + x, yy + x, xx + x, yy + s)
							objGraphics.Line(xx + x, yy + x, xx + ar, yy + h)
						Case "ool", "114"
							'oolites'
							defing = "ool"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Circle(xx + x - 0.02, yy + x - 0.02, xx + x + 0.02, yy + x + 0.02, 0, 360, False)
							objGraphics.Line(xx + x, yy + h, xx + x, yy)
							objGraphics.Line(xx + x, yy + s, xx + x, yy + ar)
						Case "ootoid", "115"
							'ootoids'
							defing = "ootoid"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							' A half circle of radius x centred on the bottom middle of the
							' square, a filled bar from w to y, and a vertical stroke up its
							' middle.
							objGraphics.Circle(xx + x - x, yy + s - x, xx + x + x, yy + s + x, 180, 180, False)
							objGraphics.Rectangle(xx + w, yy + x, xx + y, yy + s, True)
							objGraphics.Line(xx + x, yy + s, xx + x, yy + x)
						Case "ostr", "116"
							'ostracod'
							defing = "ostr"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Circle(xx + x - w, yy + x - 0.02, xx + x + w, yy + x + 0.02, 0, 360, False)
						Case "plcy", "117"
							'pelecypod
							defing = "plcy"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx, yy + h, xx + s, yy + h)
							objGraphics.Circle(xx + x - w, yy - w + h, xx + x + w, yy + w + h, 0, 180, False)
						Case "pel", "118"
							'pellet
							defing = "pel"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Circle(xx + x - h, yy + x - h, xx + x + h, yy + x + h, 0, 360, False)
							objGraphics.Line(xx, yy + s, xx + h, yy + ar)
							objGraphics.Line(xx + ar, yy + h, xx + s, yy)
						Case "pis", "119"
							'pisolite
							defing = "pis"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Circle(xx + x - h, yy + x - h, xx + x + h, yy + x + h, 0, 360, False)
							objGraphics.Line(xx, yy + x, xx + h, yy + x)
							objGraphics.Line(xx + ar, yy + x, xx + s, yy + x)
						Case "plrem", "120"
							'plant remain
							defing = "plrem"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx, yy + s, xx + h, yy + h)
							objGraphics.Line(xx + h, yy + h, xx + x, yy)
							objGraphics.Line(xx + x, yy, xx + ar, yy + h)
							objGraphics.Line(xx + ar, yy + h, xx + s, yy + x)
							objGraphics.Line(xx + s, yy + x, xx, yy + s)
							objGraphics.Line(xx + s, yy, xx + ar, yy + h)
							objGraphics.Line(xx + ar, yy + h, xx, yy + s)
						Case "scaph", "121"
							'scaphopod
							defing = "scaph"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx, yy + x, xx + x, yy + s)
							objGraphics.Line(xx + x, yy + s, xx + s, yy + x)
							objGraphics.Line(xx + s, yy + x, xx, yy + x)
							objGraphics.Line(xx, yy + x, xx, yy + h)
							objGraphics.Line(xx, yy + h, xx + x, yy)
							objGraphics.Line(xx + x, yy, xx + s, yy + h)
							objGraphics.Line(xx + s, yy + h, xx + s, yy + x)
						Case "skelet", "122"
							'skeletal'
							defing = "skelet"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Circle(xx + x - x, yy + s - x, xx + x + x, yy + s + x, 180, 180, False)
							objGraphics.Circle(xx + x - h, yy + s - h, xx + x + h, yy + s + h, 180, 180, False)
							objGraphics.Line(xx + x, yy + s, xx + s, yy + h)
						Case "strom", "123"
							'stromatoporoid'
							defing = "strom"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx, yy + h, xx + s, yy + h)
							objGraphics.Line(xx, yy + ar, xx + s, yy + ar)
							objGraphics.Line(xx + h, yy + ar, xx + h, yy + h)
							objGraphics.Line(xx + x, yy + ar, xx + x, yy + h)
							objGraphics.Line(xx + ar, yy + ar, xx + ar, yy + h)
						Case "ceph", "124"
							'cephalopod
							defing = "ceph"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							' A three-quarter circle filling the cell, with two radii closing it
							' from the centre up and to the right.
							objGraphics.Circle(xx + x - x, yy + x - x, xx + x + x, yy + x + x, 0, 270, False)
							objGraphics.Line(xx + x, yy + x, xx + x, yy + x - x)
							objGraphics.Line(xx + x, yy + x, xx + x + x, yy + x)
						Case "n.desc", "125"
							'Non Descript'
							defing = "n.desc"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Circle(xx + x - x, yy + ar - x, xx + x + x, yy + ar + x, 180, 180, False)
							objGraphics.Circle(xx + x - h, yy + ar - h, xx + x + h, yy + ar + h, 180, 180, False)
							objGraphics.Rectangle(xx + w, yy + ar, xx + y, yy + a, True)
						Case "lamin", "126"
							'laminated'
							defing = "lamin"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.Line(xx, yy + s, xx + s, yy + s)
							objGraphics.Circle(xx + x - h, yy + s - h, xx + x + h, yy + s + h, 180, 180, False)
							objGraphics.Circle(xx + x - x, yy + s - x, xx + x + x, yy + s + x, 180, 180, False)
						Case "plspores", "127"
							'plant spores'
							defing = "plspores"
							Call LittleWhiteSquare(objGraphics, xx, yy, s)
							objGraphics.DrawString(xx - 0.01, yy - 0.03, xx + 0.15, yy + inc, "S", 0.7 * inc * 72)
						' Unknown keys or codes draw nothing but still set the return value,
						' overwriting any earlier slot's key.
						Case Else
							defing = "end"
					End Select
					
			End If
		Next 
		
		' Slots are checked in order uac1..lac3, so this is the key from the last non-blank slot.
		' It stays an empty string when all six are blank.
		Return defing
		
	End Function
	
	''' <summary>
	''' Paints a filled white d-by-d square at (x, y) as a symbol background. It then puts pen and
	''' brush back to black, width 1 and solid, so the strokes that follow draw black on white.
	''' </summary>
	Private Sub LittleWhiteSquare(ByVal objgraphics As IGraphicsObject, ByVal x As Double, ByVal y As Double, ByVal d As Double)
		
		'White Square for objgraphics object
		objgraphics.BrushColor = System.Drawing.Color.White
		' The filled flag True paints the square white, covering whatever is already drawn beneath
		' it.
		objgraphics.Rectangle(x, y, x + d, y + d, True)
		' Restoring black here lets every symbol case draw straight after this call without
		' setting colours again.
		objgraphics.PenColor = System.Drawing.Color.Black
		objgraphics.BrushColor = System.Drawing.Color.Black
		objgraphics.LineWidth = 1
		objgraphics.LineStyle = DashStyle.Solid
		
	End Sub
End Module
