Imports System.Text.RegularExpressions

Public Class usrRegexControlEX

#Region " Declerations  "
    'Helper Class will allow easy implimentation of Regex expressions.

    Private myRegEx As Regex = Nothing
    Private m_Pattern As String
    Private m_ValidMatch As Boolean = False
    Private m_ValidEntry As ExpressionType


    'Common Regex Tests...
    ' ^\d+$                             Check whether string consists of one or more digits without any spaces.
    ' ^[+-]?\d*\.?\d*$                  Check numerals with optional + or - sign and optional . separator.

#Region " Standard Expressions "
    '                                                                       ^\d+$                             == any number of integers.
    'Require decimal format "." or ","      ^([-+]?(0|[1-9])(\d+)?)((\.|\,)(\d)+)?$
    'Floating Point according to Microsoft  ^([-+]?(0|[1-9](\d)*)?)((\.|\,)(\d)+)?$
#End Region

    Public Enum ExpressionType As Byte
        Custom = 0
        FloatingPoint = 1
        FixedPoint = 2
        Longitude = 3
        Latitude = 4
        Minutes = 5
        Seconds = 6
        RigLocator = 7
    End Enum

    Private m_FeedBack As System.Windows.Forms.Control
#End Region

    ''' <summary>
    ''' Indexed by the ExpressionType byte value. The RigLocator slot stays empty until
    ''' InitRigLocator fills it on Load.
    ''' The numeric patterns also match the prefixes "", "-" and "." so they can be typed;
    ''' their VALID group takes only complete numbers.
    ''' </summary>
    Private StoredExpressions() As String =
        {"",
        "^(?<VALID>[-+]?((0|[1-9](\d)*)(\.(\d)*)?|\.(\d)+))$|^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$",
        "^(?<VALID>[-+]?(0|[1-9](\d)*))$|^([-+]?(0|[1-9](\d)*)?)$",
        "(?i)^(180?|1[0-7](\d)?|[1-9](\d)?|\d)$",
        "^(90?|[1-8](\d)?|\d)$",
        "(?i)^([1-5](\d)?|\d)(\.\d{0,2})?(N|S|E|W)?$",
        "(?i)^([1-5](\d)?|\d)(\.\d{0,2})?(N|S|E|W)?$",
        "",
        ""}

#Region " Control Properties  "

    Property FeedBack() As System.Windows.Forms.Control
        Get
            Return m_FeedBack
        End Get
        Set(ByVal Value As System.Windows.Forms.Control)
            m_FeedBack = Value
        End Set
    End Property

    Public Overrides Property Text() As String
        Get
            Return txtNumber.Text
        End Get
        Set(ByVal Value As String)
            txtNumber.Text = Value
            ' Refreshes the icon and hint for text set from code; the text itself is not checked
            ' against the pattern.
            UpdateStatus(txtNumber.Text)
        End Set
    End Property

    Public Property TextAlign() As System.Windows.Forms.HorizontalAlignment
        Get
            Return txtNumber.TextAlign
        End Get
        Set(ByVal Value As System.Windows.Forms.HorizontalAlignment)
            txtNumber.TextAlign = Value
        End Set
    End Property

    <ComponentModel.Description("Regular Expression.")> _
    Public Property RegEx() As String
        Get
            Return m_Pattern
        End Get

        Set(ByVal Value As String)
            m_Pattern = Value
            'RegEx won't work for MaskedText Input...
            If Value Is Nothing Then
                Exit Property
            Else
                If Value.Trim = "" Then
                    Exit Property
                End If
            End If
            If m_ValidEntry = ExpressionType.Custom Then
                myRegEx = New Regex(m_Pattern)
            End If
        End Set
    End Property

    Public Property RegExType() As ExpressionType
        Get
            Return m_ValidEntry
        End Get
        Set(ByVal Value As ExpressionType)
            m_ValidEntry = Value
            If Value = ExpressionType.Custom Then
                Exit Property
            End If
            m_Pattern = StoredExpressions(CByte(Value))
            myRegEx = New Regex(m_Pattern)
        End Set
    End Property
#End Region


#Region " Control Events  "
    Private Sub txtNumber_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumber.KeyDown
        'Fix the BackSpace/Del feature!

        If e.KeyCode = Keys.Back Or e.KeyCode = Keys.Delete Then
            e.SuppressKeyPress = True
            ' Backspace removes the one character before the caret and Delete the one after it, and
            ' any selection is ignored. Example: Backspace on "123" with the caret at 2 gives "13"
            ' with the caret at 1, if "13" matches.
            Dim delstart As Integer = txtNumber.SelectionStart
            If e.KeyCode = Keys.Delete Then delstart += 1
            If txtNumber.Text.Length >= delstart And delstart > 0 Then
                Dim s As String = txtNumber.Text.Substring(0, delstart - 1) & txtNumber.Text.Substring(delstart)
                If myRegEx Is Nothing = False Then
                    If myRegEx.IsMatch(s) Then
                        txtNumber.Text = s
                        UpdateStatus(s)
                    Else
                        ' A deletion that would break the pattern is refused. This cancels the
                        ' decrement below, so the caret stays where it was.
                        delstart = txtNumber.SelectionStart + 1
                    End If
                Else
                    txtNumber.Text = s
                End If
                txtNumber.SelectionStart = delstart - 1
                txtNumber.SelectionLength = 0
            End If
        End If
    End Sub

    Private Sub txtNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumber.KeyPress
        Dim insStart As Integer = txtNumber.SelectionStart
        ' The key is tested at the caret position, replacing any selection.
        Dim s As String = txtNumber.Text.Remove(insStart, txtNumber.SelectionLength).Insert(insStart, e.KeyChar)

        If myRegEx Is Nothing Then
            e.Handled = True
            Exit Sub
        End If

        m_ValidMatch = False
        If myRegEx.IsMatch(s) Then
            m_ValidMatch = True
            ' Status is taken from the candidate text before the TextBox applies the key.
            UpdateStatus(s)
        End If
        If Not m_ValidMatch Then e.Handled = True

    End Sub

#End Region

#Region " Control Methods  "

    Private Sub UpdateStatus(ByVal arg As String)
        Dim s As String = ""

        If myRegEx Is Nothing Then Exit Sub

        ' A complete pattern is named VALID; a pattern without that group is valid when it matches.
        ' Only one top-level alternative succeeds, so at most one hint below replaces "ERR".
        If (myRegEx.GroupNumberFromName("VALID") >= 0 AndAlso myRegEx.Match(arg).Groups("VALID").Success) OrElse (myRegEx.GroupNumberFromName("VALID") < 0 AndAlso myRegEx.IsMatch(arg)) Then
            PicStatus.Visible = True
            s = "OK"
        Else
            PicStatus.Visible = False
            s = "ERR"
        End If

        If myRegEx.Match(arg).Groups("ATS").Success = True Then
            s = "ATS (###/)##-##-###-##W[1-6]"
        End If

        If myRegEx.Match(arg).Groups("LAT").Success = True Then
            s = "GEO [N/S]##(°) ##(') ##.##("") [E/W]###(°) ##(') ##.##("")"
        End If

        If myRegEx.Match(arg).Groups("UTM").Success = True Then
            s = "UTM ####.##(m)[E/W](,) ####.##(m)[N/S] ##[A-Z]"
        End If

        If myRegEx.Match(arg).Groups("MGRS").Success = True Then
            s = "MRGS ##AXX##########"
        End If

        If myRegEx.Match(arg).Groups("NTS").Success = True Then
            s = "NTS [A-D]-100-[A-L]/[82,92...]-[A-P]-16"
        End If

        ' Without a FeedBack control only the icon changes.
        If m_FeedBack Is Nothing Then Exit Sub
        m_FeedBack.Text = s
    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds the RigLocator pattern on every Load and recompiles myRegEx if RigLocator is selected.
    ''' </summary>
    Private Sub usrRegexControlEX_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitRigLocator()
        If m_ValidEntry = ExpressionType.RigLocator Then RegExType = m_ValidEntry
    End Sub

#Region " RigLocator Set-Up  "
    Private Sub InitRigLocator()
        Dim regATS As String
        Dim regLAT As String
        Dim latN As String
        Dim latD, latM, latS As String
        Dim latMValid, latSValid As String
        Dim lonE As String
        Dim lonD, lonM, lonS As String
        Dim lonMValid, lonSValid As String
        Dim optCC As String
        Dim LatLonGeo As String
        Dim regLL As String
        Dim regUTMAll As String
        Dim regMGRS As String
        Dim regRigLocator As String

        ' Each ATS alternative adds one field and lets its hyphen be absent, so every prefix of a
        ' complete entry matches while typing. regWS and regRGE take 1-36, regTWP 1-126, regMER
        ' 1-6, regLSD 1-16 plus an optional A-D, all without leading zeros.
        Dim regWS As String = "(3[0-6]|[1-2]\d|[1-9])"
        Dim regTWP As String = "(12[0-6]|1[0-1]\d|[1-9]\d|[1-9])"
        Dim regRGE As String = "(3[0-6]|[1-2]\d|[1-9])"
        Dim regMER As String = "([1-6])"
        Dim regLSD As String = "((1[0-6]|[1-9])(A|B|C|D)?)"
        Dim regQQ As String = "(\d{0,3})"

        ' A complete entry needs exactly three digits before the slash, while typing allows zero
        ' to three. "6-12-50-10W5" captures VALID.
        Dim regYear As String = "(\d{3})"


        'ATS Cordinate format (with optional QQ field and Meridian field)
        regATS = "(?<ATS>(^(" & regQQ & "\/?)?$|^(" & regQQ & "\/)?" & regLSD & "?\-?$|^(" & regQQ & "\/)?" & regLSD & "?\-" & regWS & "?\-?$|^(" & regQQ & "\/)?" & regLSD & "?\-" & regWS & "?\-" & regTWP & "?\-?$|^(" & regQQ & "\/)?" & regLSD & "?\-" & regWS & "?\-" & regTWP & "?\-" & regRGE & "?$|^(" & regQQ & "\/)?" & regLSD & "?\-" & regWS & "?\-" & regTWP & "?\-" & regRGE & "?W" & regMER & "?$))"

        'ATS Cordinate format complete with Well SPOT Coordinate
        'Any string that has ONLY one match from the above expression will be considered valid.

        'NOTE: The VALID expression is a portion of the expression that is contained in the above expression... 
        'If the ATS portion matches the expresison but fails the VALID portion then the string holder can be set to an error message or a warning message.
        '   e.g. 1234/ab-c-de-f-gz-7w5 matches the ATS Expression but does not validate with the VALID expression. 
        'In this situation you can set the Status to a warning and force the user to generate the WellSpot Code manualy OR check a check box in order to confirm that it is intentional.

        Dim regRegular As String = "(?<VALID>(^(" & regYear & "\/)?" & regLSD & "\-" & regWS & "\-" & regTWP & "\-" & regRGE & "W" & regMER & "$))"
        ' VALID is tried before the partial pattern. A complete entry captures VALID and not ATS,
        ' so UpdateStatus shows "OK"; an incomplete one shows the format hint. (?i) stays in force
        ' to the end of the enclosing group in regRigLocator, so the later formats are
        ' case-insensitive too.
        regATS = "(?i)(" & regRegular & "|" & regATS & ")"

        'Geographical Cordinates (Degrees Minutes Seconds)
        'With Support to show minutes and seconds before the degree symbol.
        'Lat
        latN = "(^(N|S)\s?$|(N|S)\s?((?<num>90)|[1-8](\d)?|\d)°?)"
        ' (?<num>90) records a 90-degree latitude. The (?(num)0|...) conditionals then allow only
        ' 0 for minutes and seconds, as in "N90 0 0". num2 does the same for 180 degrees of
        ' longitude.
        latD = "((N|S)\s?((?<num>90)|[1-8](\d)?|\d)(?<deg>(°|\s*)))"
        latM = "(?(num)0|([1-5](\d)?|\d))\x27?"
        latMValid = "(?(num)0|([1-5](\d)?|\d))(?<min>(\x27|\s*))"
        latS = "(?(num)0|([1-5](\d)?|\d)(\.\d{0,2})?)\x22?"
        latSValid = "(?(num)0|([1-5](\d)?|\d)(\.\d{0,2})?)(?<sec>(\x22|\s*))"

        ' regLAT is left open on purpose. The final "$))" in LatLonGeo closes its two groups, so
        ' the partial latitude-plus-longitude alternatives also capture LAT.
        regLAT = "(?<LAT>(^" & latN & "\s{0,2}$|^" & latN & "\s{1,2}" & latM & "\s{0,2}$|^" & latN & "\s{1,2}" & latM & "\s{1,2}" & latS & "\s{0,2}$"

        'Lon
        lonE = "((W|E)\s?$|(W|E)\s?((?<num2>180)|1[0-7](\d)?|[1-9](\d)?|\d)°?)"
        ' \k<deg>, \k<min> and \k<sec> make the longitude repeat the exact separators captured for
        ' the latitude. "N49° 30' 15.5" W114° 5' 0"" validates; mixing symbols with plain spaces
        ' does not.
        lonD = "((W|E)\s?((?<num2>180)|1[0-7](\d)?|[1-9](\d)?|\d)\k<deg>)"
        lonM = "(?(num2)0|([1-5](\d)?|\d))\x27?"
        lonMValid = "(?(num2)0|([1-5](\d)?|\d))\k<min>"
        lonS = "(?(num2)0|([1-5](\d)?|\d)(\.\d{0,2})?)\x22?"
        lonSValid = "(?(num2)0|([1-5](\d)?|\d)(\.\d{0,2})?)\k<sec>"

        LatLonGeo = regLAT
        LatLonGeo = LatLonGeo & "|^" & latN & "\s{1,2}" & latM & "\s{1,2}" & latS & "\s{1,2}" & lonE & "\s{0,2}$"
        LatLonGeo = LatLonGeo & "|^" & latN & "\s{1,2}" & latM & "\s{1,2}" & latS & "\s{1,2}" & lonE & "\s{1,2}" & lonM & "\s{0,2}$"
        LatLonGeo = LatLonGeo & "|^" & latN & "\s{1,2}" & latM & "\s{1,2}" & latS & "\s{1,2}" & lonE & "\s{1,2}" & lonM & "\s{1,2}" & lonS & "$))"

        regRegular = "(?<VALID>(^" & latD & "\s{1,2}" & latMValid & "\s{1,2}" & latSValid & "\s{1,2}" & lonD & "\s{1,2}" & lonMValid & "\s{1,2}" & lonSValid & "$))"
        regLL = "(" & regRegular & "|" & LatLonGeo & ")"

        'UTM Coordinates
        Dim mgrsLetter1 As String = "([C-H]|[J-N]|[P-W]|X)"
        Dim mgrsNumber As String = "(60?|[1-5][0-9]?|0[1-9]?)"
        ' Whole part of up to seven digits without a leading zero, then up to two decimals.
        Dim mgrsWZone As String = "(0|[1-9](\d){0,6}|1[0-9](\d){0,6})(\.(\d){0,2})?"
        Dim mgrsSZone As String = "(0|[1-9](\d){0,6}|1[0-9](\d){0,6})(\.(\d){0,2})?"
        Dim utmUnit As String = "(\s*m?\s*)"
        Dim mgrsZone As String = "(" & mgrsNumber & "|" & mgrsNumber & mgrsLetter1 & ")"
        Dim utmUnitValid As String = "((\s*)(?<unit>(m|\s*))(\s+)?)"
        ' \k<unit> makes the northing repeat the easting's unit mark: "m" on both or on neither.
        Dim utmUnitSame As String = "((\s*)\k<unit>(\s+)?)"
        optCC = ",?(\s+)?"
        Dim mgrsE As String = "(\s+(E|W)(\s+)?)" & optCC
        Dim mgrsN As String = "(\s+(N|S)(\s+)?)"

        'ZoneNo, Unit, ZoneE, ZoneN
        Dim utm1 As String = mgrsSZone & "\s*"
        ' utm1 to utm8 each extend the previous one by one field, so every prefix of a full UTM
        ' entry matches.
        Dim utm2 As String = mgrsSZone & utmUnit
        Dim utm3 As String = mgrsSZone & utmUnit & mgrsE
        Dim utm4 As String = mgrsSZone & utmUnit & mgrsE & mgrsWZone & "\s*"
        Dim utm5 As String = mgrsSZone & utmUnit & mgrsE & mgrsWZone & utmUnit
        Dim utm6 As String = mgrsSZone & utmUnit & mgrsE & mgrsWZone & utmUnit & mgrsN
        Dim utm7 As String = mgrsSZone & utmUnit & mgrsE & mgrsWZone & utmUnit & mgrsN & mgrsNumber
        Dim utm8 As String = mgrsSZone & utmUnit & mgrsE & mgrsWZone & utmUnit & mgrsN & mgrsNumber & mgrsLetter1
        Dim utmValid As String = mgrsSZone & utmUnitValid & mgrsE & mgrsWZone & utmUnitSame & mgrsN & mgrsNumber & mgrsLetter1
        Dim utmParts As String = "(" & utm1 & "|" & utm2 & "|" & utm3 & "|" & utm4 & "|" & utm5 & "|" & utm6 & "|" & utm7 & "|" & utm8 & ")"
        Dim regUTM As String = "(?<UTM>(^" & utmParts & "$))"
        regRegular = "(?<VALID>(^" & utmValid & "$))"
        regUTMAll = "(" & regRegular & "|" & regUTM & ")"

        'MGRS Coordinates (Min Grid Ref System)
        Dim mgrsGridZone As String = mgrsLetter1
        Dim mgrsZoneNumber As String = mgrsNumber
        Dim mgrsLetter2 As String = "([A-H]|[J-N]|[P-Z])"
        Dim mgrsLetter3 As String = "([A-H]|[J-N]|[P-V])"
        Dim mgrsMeters As String = "((\d){0,10})"
        ' Only an even count of 2 to 10 digits completes an entry, while mgrsMeters allows any
        ' count up to 10 during typing.
        Dim mgrsYear As String = "((\d){2}|(\d){4}|(\d){6}|(\d){8}|(\d){10})"
        Dim mgrs1 As String = mgrsZoneNumber
        Dim mgrs2 As String = mgrsZoneNumber & mgrsGridZone
        Dim mgrs3 As String = mgrsZoneNumber & mgrsGridZone & mgrsLetter2
        Dim mgrs4 As String = mgrsZoneNumber & mgrsGridZone & mgrsLetter2 & mgrsLetter3
        Dim mgrs5 As String = mgrsZoneNumber & mgrsGridZone & mgrsLetter2 & mgrsLetter3 & mgrsMeters

        regRegular = "(?<VALID>^(" & mgrsZoneNumber & mgrsGridZone & mgrsLetter2 & mgrsLetter3 & mgrsYear & ")$)"
        regMGRS = "(?<MGRS>^(" & mgrs1 & "|" & mgrs2 & "|" & mgrs3 & "|" & mgrs4 & "|" & mgrs5 & ")$)"

        regMGRS = "(" & regRegular & "|" & regMGRS & ")"

        Dim regNTS As String

        Dim ntsDist10 As String = "([ABCD])"
        Dim ntsS100 As String = "(100|[1-9]\d|[1-9])"
        Dim ntsS100Valid As String = "(100|[1-9]\d|[1-9])"
        Dim ntsDist100 As String = "([A-L])"
        ' ntsMap1 also accepts 8, 9, 1, 10 and 11 so that 82-83, 92-94, 102-104 and 114 can be
        ' typed; ntsMap needs the full number. ntsU likewise allows 1 before 10-16.
        ' "A-100-B/82-C-16" captures VALID.
        Dim ntsMap1 As String = "(8[23]?|9[234]?|1[01]?|10[234]|114)"
        Dim ntsMap As String = "(8[23]|9[234]|10[234]|114)"
        Dim ntsDist25000 As String = "([A-P])"
        Dim ntsU As String = "(1[0-6]?|[1-9])"
        Dim ntsUValid As String = "(1[0-6]|[1-9])"
        Dim sep As String = "-" 'the hyphen seperatror: NTS XX-XXX-XX-XX

        regNTS = ntsDist10 & sep & "?|" & ntsDist10 & sep & ntsS100 & sep & "?|" & ntsDist10 & sep & ntsS100 & sep & ntsDist100 & "/?|" & ntsDist10 & sep & ntsS100 & sep & ntsDist100 & "/" & ntsMap1 & sep & "?|" & ntsDist10 & sep & ntsS100 & sep & ntsDist100 & "/" & ntsMap1 & sep & ntsDist25000 & sep & "?|" & ntsDist10 & sep & ntsS100 & sep & ntsDist100 & "/" & ntsMap1 & sep & ntsDist25000 & sep & ntsU
        regRegular = "(?<VALID>^(" & ntsDist10 & sep & ntsS100Valid & sep & ntsDist100 & "/" & ntsMap & sep & ntsDist25000 & sep & ntsUValid & ")$)"
        regNTS = "(?<NTS>^(" & regNTS & ")$)"
        regNTS = "(" & regRegular & "|" & regNTS & ")"


        ' Alternatives are tried in this order and the first match wins. Ambiguous input takes the
        ' earlier format: empty text or "12" matches ATS and shows its hint.
        regRigLocator = "(" & regATS & "|" & regNTS & "|" & regLL & "|" & regUTMAll & "|" & regMGRS & ")"

        ' RegExType compiles this slot. If RigLocator is selected before Load has run, the empty
        ' placeholder is compiled until Load recompiles the pattern.
        StoredExpressions(ExpressionType.RigLocator) = regRigLocator
    End Sub

#End Region

End Class
