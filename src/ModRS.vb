''' <summary>
''' Draws the symbol for a core or test status code in a column of width w ending at x, on a row of
''' height inc that ends at y, and returns the name of the kind drawn. The first character of RSTAT,
''' a letter or a digit, picks the kind and sets mflag to 1. For DST and Slide/Rotate, each
''' following character marks one tenth of a row, going down from y - inc. Unknown codes draw
''' nothing and leave mflag at 0.
''' </summary>
Module ModRS
#Region "Render RDSF Show filled or unfilled cores and their conditions on the log"

    ' Render the RSTAT, i.e. the core and drill stem tests.
    Public Function DefRSNet(ByVal objgraphics As IGraphicsObject, ByVal x As Double, ByVal y As Double, ByVal w As Double, ByVal inc As Double, ByRef mflag As Integer, ByVal RSTAT As String) As String
        Dim xx As String
        Dim res As String = "", ok As Integer
        Dim minY As Double, j As Integer
        Dim pos As Double

        ' A Nothing code returns before mflag is reset, so the caller's flag keeps its old value;
        ' an empty code resets it first.
        If RSTAT Is Nothing Then Return ""
        mflag = 0           ' Reset the return flag.
        If RSTAT.Length = 0 Then Return ""
        objgraphics.DrawingUnits = Drawing.GraphicsUnit.Inch
        objgraphics.LineStyle = System.Drawing.Drawing2D.DashStyle.Solid
        objgraphics.LineWidth = 1
        objgraphics.PenColor = System.Drawing.Color.Black   ' Set the Drawing Color
        objgraphics.BrushColor = System.Drawing.Color.Black
        xx = RSTAT.Substring(0, 1)

        Select Case xx
            Case "C", "1"           ' Cased
                res = "Casing"
                mflag = 1
                minY = 0
                For pos = x - w To x Step 0.005
                    objgraphics.Line(pos, y - minY, pos, y)
                    minY = minY + 0.005
                Next
                mflag = 1
            Case "D", "2"           ' DST
                res = "DST"
                mflag = 1
                ok = 1
                ' Tenth codes are read only when the trimmed code is longer than five characters;
                ' shorter DST codes fall to the two short marks below.
                If (RSTAT.Trim.Length > 5) Then
                    minY = y
                    ' minY gains inc / 10 per character, so with inc 0.2 the character at index 3
                    ' is drawn at y - 0.16.
                    While ok < RSTAT.Length
                        Select Case RSTAT.Substring(ok, 1)
                            Case "0"
                            Case "1"          ' Recovered
                                objgraphics.Line(x - w, minY - inc, x, minY - inc)
                                objgraphics.Line(x - w, minY - inc, x - w, minY - inc + inc / 10)
                            Case "2"          ' Charged Tool
                                objgraphics.Line(x - w, minY - inc, x - w, minY - inc + inc / 10)
                                ' j counts the 2 characters seen in this call; dots fall at x -
                                ' 2w/3 on j = 2, 7, ... and at x - w/3 on j = 4, 9, ...
                                j = j + 1
                                If j Mod 5 = 2 Then
                                    objgraphics.PSet(x - (w * 2 / 3), minY - inc)
                                ElseIf j Mod 5 = 4 Then
                                    objgraphics.PSet(x - (w / 3), minY - inc)
                                End If

                            Case "3"          ' Straddle Packer
                                objgraphics.Line(x - w, minY - inc, x - w, minY - inc + inc / 10)
                                objgraphics.Line(x - w, minY - inc + inc / 10, x, minY - inc + inc / 10)
                        End Select
                        ok = ok + 1
                        minY = minY + inc / 10
                    End While
                Else
                    ' Only the digit form draws the two 0.1 inch marks at x - 0.05 and x + 0.05; a
                    ' short D code draws nothing but still returns DST.
                    If IsNumeric(xx) Then

                        ' Initial tests
                        objgraphics.Line(x - 0.05, y - 0.1, x - 0.05, y)
                        objgraphics.Line(x + 0.05, y - 0.1, x + 0.05, y)
                    End If
                End If
            Case "S", "3"           ' Slide/Rotate
                res = "Slide/Rotate"
                mflag = 1
                ok = 1
                ' Here any one character after the code is enough to read tenth codes; each 1
                ' fills that tenth across the column.
                If (RSTAT.Trim.Length > 1) Then
                    minY = y
                    While ok < RSTAT.Length
                        Select Case RSTAT.Substring(ok, 1)
                            Case "0"
                            Case "1"          ' Unknown
                                objgraphics.Rectangle(x - w, minY - inc, x, minY - inc + inc / 10, True)
                        End Select
                        ok = ok + 1
                        minY = minY + inc / 10
                    End While
                Else
                    If IsNumeric(xx) Then
                        objgraphics.Rectangle(x - 0.05, y - 0.1, x, y, True)
                        objgraphics.Rectangle(x, y - 0.1, x + 0.05, y - 0.01, False)
                    End If
                End If
            Case "W", "4"           ' Wire Line
                res = "Wireline"
                mflag = 1
                objgraphics.Line(x, y - inc / 2, x - inc / 2, y)
                objgraphics.Line(x - inc / 2, y, x - inc / 2, y - inc)
                objgraphics.Line(x - inc / 2, y - inc, x, y - inc / 2)
                objgraphics.LineWidth = 3
                objgraphics.PSet((x) - (1.5 * inc / 4), y - (1.3 * inc / 2))
            Case "P", "5"           ' Perforated
                res = "Perforated"
                mflag = 1
                ' Lines shrink from a half height of inc/2 at x - inc/2 down to zero at x, centred
                ' on the row, forming a triangle that points at x; with inc 0.2 the first line
                ' spans y - 0.2 to y.
                For pos = inc / 2 To 0 Step -0.005
                    objgraphics.Line(x - pos, y - inc / 2 - pos, x - pos, y - inc / 2 + pos)
                Next
                mflag = 1
            Case Else           ' Not Rendered
                res = ""
                mflag = 0
        End Select

        DefRSNet = res
    End Function
#End Region
End Module
