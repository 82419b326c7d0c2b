Partial Public Class Form51
    ''' <summary>
    ''' Draws st from (xx, yy), reading marker characters branch by branch, and wraps as set by su.
    ''' g3, fnt, fnti, fntcc, fntt and pen1b must be assigned before the call, and st must not be
    ''' Nothing. An empty st draws nothing. yy and st are ByVal, so the caller's values stay
    ''' unchanged.
    ''' </summary>
    Sub Gyou23(xx As Integer, yy As Integer, st As String, su As Integer)
        ' Every Integer local starts at 0. xxx is the pen's x offset from xx and gyo the column
        ' count on the current line, and both restart at a wrap. The rest are scratch: cc holds an
        ' IndexOf result, yyyy a root's overline start, and A, fff, ii, jj, kk, ll, mm and nn the
        ' fraction geometry, which each fraction branch sets or resets before reading.
        Dim hsize, cc, gyo, xxx, A, yyyy, fff, ii, jj, kk, ll, mm, nn, hhh As Integer
        ' zz holds the text inside the current token, or a fraction's numerator. zzz first holds
        ' the blank padding built for the $, &, @ and ¢ tokens, and in a fraction it holds the
        ' denominator instead, so a value left by one branch is never read by another.
        Dim zz, zzz As String
        Dim ver As Boolean
        ' Scratch bitmap for the tall brackets, shared by all four bracket branches.
        Dim bmp1 As New Bitmap(50, 100)
        Dim g1 As Graphics
        ' g1 draws only into bmp1. Each bracket branch first fills the whole 50×100 bitmap with
        ' white and then draws one glyph, so no trace of an earlier bracket reaches the next copy.
        g1 = Graphics.FromImage(bmp1)

        ' hsize is read only at a wrap, where it sets the distance between lines; no glyph
        ' position within a line depends on it.
        hsize = 40
        ' The 12-pixel shift puts raised items (superscripts, numerators, drawn at yy - 12) at the
        ' caller's yy, while ordinary text sits 12 pixels lower.
        yy = 12 + yy

        '最初の行のなんミリメートルあけるか
        xxx = 0

        ' gyo grows by a different rule per branch: 1 for a letter, small digit, bracket or ±
        ' sign; one per character of a $, @ or ¢ group and of a root's radicand, with nothing for
        ' the √ itself; for a fraction, the longer part's length plus 1, or 1 for a zero
        ' numerator, or the numerator length over a denominator of 1; and 1 or 2 in the default
        ' branch.
        gyo = 0
        ' ver is local, so every call starts with denominators at the normal height however the
        ' previous call's text ended.
        ver = False
        ' The For bound is read once, so the loop always runs as many passes as st had characters
        ' at entry, and the bottom of the loop drops one character per pass. A token such as $..$,
        ' &..&, @..@, ¢..¢ or #../..# is used up in a single pass. Its branch therefore appends
        ' spaces so st never runs short before the last pass. Those spaces later fall to the
        ' default branch, where they draw as blanks but still advance xxx and gyo.
        For I = 1 To st.Length
            ' Þ and Ý draw nothing and add no width or column. They only switch ver on and off,
            ' which lowers later denominator characters by 4 pixels.
            If Microsoft.VisualBasic.Left(st, 1) = "Þ" Then
                ver = True
            Else
                If Microsoft.VisualBasic.Left(st, 1) = "Ý" Then
                    ver = False
                Else
                    '英語
                    If Microsoft.VisualBasic.Left(st, 1) >= "a" And Microsoft.VisualBasic.Left(st, I) < "{" Then
                        ' A lower-case letter is drawn in fntcc at yy - 4, 4 pixels above where
                        ' fnt text at yy starts, and with no 3-pixel margin, unlike most marker
                        ' branches.
                        g3.DrawString(Microsoft.VisualBasic.Left(st, 1), fntcc, Brushes.Black, xx + xxx, yy - 6 + 2)
                        ' m and w step 22 pixels and other letters 15, so "am" moves the pen 37
                        ' pixels and adds 2 columns.
                        If Microsoft.VisualBasic.Left(st, 1) = "m" Or Microsoft.VisualBasic.Left(st, 1) = "w" Then
                            xxx += 22
                        Else
                            xxx += 15
                        End If
                        gyo += 1
                    Else
                        ' A $ group, like the @ and ¢ groups further down, goes to DrawString as
                        ' one string, so any marker inside it, such as ^, # or Ò, is drawn as a
                        ' literal character rather than interpreted.
                        If Microsoft.VisualBasic.Left(st, 1) = "$" Then
                            ' Every opening $ needs a closing $ later in st, otherwise IndexOf
                            ' gives -1 and Left throws. For "$ab$x", st becomes "ab$x   ", cc = 2
                            ' and zz = "ab". After the Remove below, st starts at the closing $,
                            ' which the Remove at the bottom of the loop then drops.
                            st = st.Remove(0, 1) + "   "
                            '$でないとこまでとる
                            cc = st.IndexOf("$")
                            ' cc counts the characters between the two dollars, so zz is the group
                            ' text without either delimiter. An empty group "$$" gives cc = 0,
                            ' draws an empty string and adds no width or column.
                            zz = Microsoft.VisualBasic.Left(st, cc)
                            zzz = ""
                            ' The pass takes cc + 2 characters out of st (both dollars and the
                            ' text) where an ordinary pass takes 1. zzz adds zz.Length + 2 blanks
                            ' on top of the three already appended, so for "$ab$" four characters
                            ' go and seven blanks come in.
                            For L = 1 To zz.Length + 2
                                zzz += " "
                            Next
                            st = st.Remove(0, cc) + zzz
                            ' A $ group is drawn in one call with fnti on g3. It advances
                            ' 32 pixels and one column per character.
                            g3.DrawString(zz, fnti, Brushes.Black, xx + xxx + 3, yy)
                            ' The advance is a fixed 32 pixels per character, not a measured
                            ' width; "$xy$" moves the pen 64 pixels and adds 2 columns.
                            xxx += zz.Length * 32
                            gyo += zz.Length
                        Else
                            ' Ò and Ó draw a small 2 or 3 on g, raised 12 pixels. ~ and ¡ below
                            ' draw a small 3 or 4 on g3 on the line itself, without raising.
                            If Microsoft.VisualBasic.Left(st, 1) = "Ò" Then
                                ' Ò draws at the caller's own y, the same height as a fraction's
                                ' numerator row, with the 3-pixel margin that the other small
                                ' digits use.
                                g3.DrawString("2", fntt, Brushes.Black, xx + xxx + 3, yy - 12)
                                ' All four small-digit markers step 12 pixels and one column,
                                ' narrower than the 14 of an ordinary single-column character.
                                xxx += 12
                                gyo += 1
                            Else
                                If Microsoft.VisualBasic.Left(st, 1) = "Ó" Then
                                    g3.DrawString("3", fntt, Brushes.Black, xx + xxx + 3, yy - 12)
                                    xxx += 12
                                    gyo += 1
                                Else
                                    If Microsoft.VisualBasic.Left(st, 1) = "~" Then
                                        g3.DrawString("3", fntt, Brushes.Black, xx + xxx + 3, yy)
                                        xxx += 12
                                        gyo += 1
                                    Else
                                        If Microsoft.VisualBasic.Left(st, 1) = "¡" Then
                                            g3.DrawString("4", fntt, Brushes.Black, xx + xxx + 3, yy)
                                            xxx += 12
                                            gyo += 1
                                        Else

                                            If Microsoft.VisualBasic.Left(st, 1) = "Í" Then
                                                '（
                                                g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                                                ' Drawing at x = -7 moves the glyph 7 pixels left
                                                ' inside the scratch bitmap, and whatever falls left
                                                ' of 0 is clipped. The closing bracket and } use -4
                                                ' instead.
                                                g1.DrawString("(", fnt, Brushes.Black, -7, 0)
                                                ' DrawImage stretches the 50×100 bitmap into a
                                                ' 50×200 box from yy - 12 downward, so the glyph is
                                                ' twice its normal height. The white fill is copied
                                                ' as well, so anything g3 already holds in that box
                                                ' is painted over, while characters this call draws
                                                ' later land on top.
                                                g3.DrawImage(bmp1, xx + xxx + 5, yy - 12, 50, 200)
                                                ' The pen moves only 11 pixels although the copied
                                                ' image is 50 wide, so the next characters are drawn
                                                ' inside the white area.
                                                xxx += 11
                                                gyo += 1
                                            Else
                                                If Microsoft.VisualBasic.Left(st, 1) = "Ì" Then
                                                    '）
                                                    g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                                                    g1.DrawString(")", fnt, Brushes.Black, -4, 0)
                                                    g3.DrawImage(bmp1, xx + xxx + 3, yy - 12, 50, 200)

                                                    ' Same as the opening bracket with a smaller left
                                                    ' offset. The net advance is 14 - 5 + 3 = 12.
                                                    xxx += 14 - 5 + 3
                                                    gyo += 1
                                                Else
                                                    If Microsoft.VisualBasic.Left(st, 1) = "Ú" Then
                                                        '{
                                                        g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                                                        ' { and } reuse the scratch bitmap with the same
                                                        ' offsets, stretch and advances as ( and ).
                                                        g1.DrawString("{", fnt, Brushes.Black, -7, 0)
                                                        g3.DrawImage(bmp1, xx + xxx + 5, yy - 12, 50, 200)
                                                        xxx += 11
                                                        gyo += 1
                                                    Else
                                                        If Microsoft.VisualBasic.Left(st, 1) = "Ù" Then
                                                            '}
                                                            g1.FillRectangle(Brushes.White, 0, 0, 50, 100)
                                                            g1.DrawString("}", fnt, Brushes.Black, -4, 0)
                                                            g3.DrawImage(bmp1, xx + xxx + 3, yy - 12, 50, 200)

                                                            xxx += 14 - 5 + 3
                                                            gyo += 1
                                                        Else
                                                            ' A root group runs from & to the next &. Unlike the
                                                            ' $, @ and ¢ groups, its text is drawn one character
                                                            ' at a time below, so lower-case letters and ^
                                                            ' inside it are interpreted.
                                                            If Microsoft.VisualBasic.Left(st, 1) = "&" Then
                                                                '√でないとこまでとる
                                                                st = st.Remove(0, 1) + "   "
                                                                ' As with $, a missing closing & makes IndexOf
                                                                ' return -1 and Left throw. The padding and removals
                                                                ' that follow match the $ branch, so the closing &
                                                                ' is left for the loop-bottom Remove.
                                                                cc = st.IndexOf("&")
                                                                zz = Microsoft.VisualBasic.Left(st, cc)
                                                                zzz = ""
                                                                For L = 1 To zz.Length + 2
                                                                    zzz += " "
                                                                Next
                                                                st = st.Remove(0, cc) + zzz

                                                                ' The overline starts at yyyy, the x just after the
                                                                ' √, and ends at xxx after the radicand, 1 pixel
                                                                ' below yy.
                                                                g3.DrawString("√", fnt, Brushes.Black, xx + xxx + 3, yy)
                                                                ' The √ takes 22 pixels but adds no column; only the
                                                                ' radicand characters count toward gyo.
                                                                xxx += 22
                                                                yyyy = xxx
                                                                ' The loop runs zz.Length times and removes zz's
                                                                ' first character at the end of each pass, so
                                                                ' Left(zz, 1) is always the next radicand character.
                                                                For J = 1 To zz.Length
                                                                    ' Inside a root, lower-case letters follow the same
                                                                    ' rule as outside, and ^ gives a small 2 on the line
                                                                    ' rather than raised. Characters from ( to 9 in code
                                                                    ' order step 14 pixels; others step 28.
                                                                    If Microsoft.VisualBasic.Left(zz, 1) >= "a" And Microsoft.VisualBasic.Left(zz, I) < "{" Then
                                                                        ' Same as outside the root: fntcc at yy - 4 with no
                                                                        ' margin, 22 pixels for m and w and 15 for other
                                                                        ' letters.
                                                                        g3.DrawString(Microsoft.VisualBasic.Left(zz, 1), fntcc, Brushes.Black, xx + xxx, yy - 6 + 2)
                                                                        If Microsoft.VisualBasic.Left(zz, 1) = "m" Or Microsoft.VisualBasic.Left(zz, 1) = "w" Then
                                                                            xxx += 22
                                                                        Else
                                                                            xxx += 15
                                                                        End If
                                                                        gyo += 1
                                                                    Else
                                                                        If Microsoft.VisualBasic.Left(zz, 1) = "^" Then
                                                                            g3.DrawString("2", fntt, Brushes.Black, xx + xxx + 3, yy)
                                                                            xxx += 12
                                                                            gyo += 1
                                                                        Else
                                                                            g3.DrawString(Microsoft.VisualBasic.Left(zz, 1), fnt, Brushes.Black, xx + xxx, yy)
                                                                            If Microsoft.VisualBasic.Left(zz, 1) >= "(" And Microsoft.VisualBasic.Left(zz, I) < ":" Then
                                                                                xxx += 14
                                                                                gyo += 1
                                                                            Else
                                                                                ' Inside a root every character adds one column,
                                                                                ' even a 28-pixel one that the default branch
                                                                                ' outside would count as two.
                                                                                xxx += 28
                                                                                gyo += 1
                                                                            End If
                                                                        End If
                                                                    End If
                                                                    zz = zz.Remove(0, 1)
                                                                Next
                                                                ' DrawString places text by the top-left of its
                                                                ' layout box, so yy + 1 puts the line one pixel
                                                                ' below the top of the box the radicand was drawn
                                                                ' in. For &12& the √ takes 22 pixels and each digit
                                                                ' 14, so the line runs from 22 to 50 pixels past the
                                                                ' starting xxx, and the pass advances 50 pixels and
                                                                ' 2 columns.
                                                                g3.DrawLine(pen1b, xx + yyyy, yy + 1, xx + xxx, yy + 1)
                                                            Else
                                                                If Microsoft.VisualBasic.Left(st, 1) = "@" Then
                                                                    st = st.Remove(0, 1) + "   "
                                                                    ' Extraction matches the $ branch: the closing @
                                                                    ' must be present, cc is the text length and the
                                                                    ' padding covers the extra characters taken.
                                                                    cc = st.IndexOf("@")

                                                                    zz = Microsoft.VisualBasic.Left(st, cc)
                                                                    zzz = ""
                                                                    For L = 1 To zz.Length + 2
                                                                        zzz += " "
                                                                    Next
                                                                    st = st.Remove(0, cc) + zzz

                                                                    ' An @ group is drawn as one string in fnt, at 16
                                                                    ' pixels and one column per character.
                                                                    g3.DrawString(zz, fnt, Brushes.Black, xx + xxx + 3, yy)
                                                                    ' For "@abc@" the pen moves 48 pixels and 3 columns,
                                                                    ' half the per-character step of a $ group.
                                                                    xxx += zz.Length * 16
                                                                    gyo += zz.Length
                                                                Else
                                                                    ' A ¢ group takes text up to the next ¢ like the
                                                                    ' other groups, draws it in fnt with the usual
                                                                    ' 3-pixel margin and puts an arc over it.
                                                                    If Microsoft.VisualBasic.Left(st, 1) = "¢" Then
                                                                        st = st.Remove(0, 1) + "   "
                                                                        cc = st.IndexOf("¢")

                                                                        zz = Microsoft.VisualBasic.Left(st, cc)
                                                                        zzz = ""
                                                                        For L = 1 To zz.Length + 2
                                                                            zzz += " "
                                                                        Next
                                                                        st = st.Remove(0, cc) + zzz
                                                                        g3.DrawString(zz, fnt, Brushes.Black, xx + xxx + 3, yy)
                                                                        If zz.Length = 2 Then
                                                                            ' GDI+ measures arc angles clockwise from the
                                                                            ' positive x axis, so a 170-degree sweep from 185
                                                                            ' degrees traces the upper half of the ellipse and
                                                                            ' leaves 5 degrees clear at each end. A
                                                                            ' two-character label gets a 24-pixel-wide arc; any
                                                                            ' other length gets 36.
                                                                            g3.DrawArc(pen1b, xx + xxx + 8, yy - 2, 24, 10, 185, 170)

                                                                        Else
                                                                            g3.DrawArc(pen1b, xx + xxx + 8, yy - 2, 36, 10, 185, 170)
                                                                        End If

                                                                        ' The arc's box starts 8 pixels right of xxx and
                                                                        ' spans yy - 2 to yy + 8. With two characters it
                                                                        ' covers xxx + 8 to xxx + 32 against a 32-pixel
                                                                        ' advance; with three it covers xxx + 8 to xxx + 44
                                                                        ' against 48.
                                                                        xxx += zz.Length * 16
                                                                        gyo += zz.Length
                                                                    Else
                                                                        ' Æ builds a plus-minus sign from two glyphs, + at
                                                                        ' yy - 2 and - 10 pixels lower at yy + 8, in one
                                                                        ' 17-pixel step and one column.
                                                                        If Microsoft.VisualBasic.Left(st, 1) = "Æ" Then
                                                                            '+
                                                                            g3.DrawString("+", fnt, Brushes.Black, xx + xxx + 3, yy - 2)
                                                                            '-
                                                                            g3.DrawString("-", fnt, Brushes.Black, xx + xxx + 3, yy + 8)
                                                                            xxx += 17
                                                                            gyo += 1
                                                                        Else
                                                                            ' Outside a root or fraction, ^ gives a small 2 on
                                                                            ' the line, while Ò raises it 12 pixels.
                                                                            If Microsoft.VisualBasic.Left(st, 1) = "^" Then
                                                                                g3.DrawString("2", fntt, Brushes.Black, xx + xxx + 3, yy)
                                                                                xxx += 12
                                                                                gyo += 1
                                                                            Else
                                                                                If Microsoft.VisualBasic.Left(st, 1) = "Ò" Then
                                                                                    g3.DrawString("2", fntt, Brushes.Black, xx + xxx + 3, yy - 12)
                                                                                    xxx += 12
                                                                                    gyo += 1
                                                                                Else
                                                                                    If Microsoft.VisualBasic.Left(st, 1) = "Ó" Then
                                                                                        g3.DrawString("3", fntt, Brushes.Black, xx + xxx + 3, yy - 12)
                                                                                        xxx += 12
                                                                                        gyo += 1
                                                                                    Else
                                                                                        ' Each part ends at the first delimiter found, so
                                                                                        ' the numerator cannot contain "/" and the
                                                                                        ' denominator cannot contain "#".
                                                                                        If Microsoft.VisualBasic.Left(st, 1) = "#" Then
                                                                                            ' A fraction is written #numerator/denominator#. The
                                                                                            ' numerator ends at the first "/" and the
                                                                                            ' denominator at the next "#". Both must be present,
                                                                                            ' or Left gets -1 and throws. After the two removals
                                                                                            ' st starts at the closing #.
                                                                                            st = st.Remove(0, 1) + "  "
                                                                                            ' For "#1/12#x", st is now "1/12#x" plus two blanks,
                                                                                            ' so cc = 1 and zz = "1".
                                                                                            cc = st.IndexOf("/")

                                                                                            zz = Microsoft.VisualBasic.Left(st, cc)
                                                                                            ' Remove(0, cc + 1) drops the numerator and the
                                                                                            ' slash together, so the next IndexOf counts only
                                                                                            ' denominator characters: here st starts "12#x", cc
                                                                                            ' = 2 and zzz = "12". The long padding holds one
                                                                                            ' ideographic space among the ASCII blanks, and it
                                                                                            ' too ends up in the default branch.
                                                                                            st = st.Remove(0, cc + 1) + "                                       　  "
                                                                                            cc = st.IndexOf("#")

                                                                                            zzz = Microsoft.VisualBasic.Left(st, cc)
                                                                                            st = st.Remove(0, cc) + "                                    　 "
                                                                                            ' Every fraction form, including the zero and
                                                                                            ' whole-number cases, starts 2 pixels right of the
                                                                                            ' previous pen position.
                                                                                            xxx = xxx + 2
                                                                                            ' A numerator of "0" prints a lone 0 whatever the
                                                                                            ' denominator is. A denominator of "1" prints only
                                                                                            ' the numerator. Neither case draws a bar.
                                                                                            If zz = "0" Then
                                                                                                g3.DrawString("0", fnt, Brushes.Black, xx + xxx, yy)
                                                                                                ' So "#0/5#" draws its 0 at xxx + 2 and leaves the
                                                                                                ' pen 17 pixels right of where the fraction began,
                                                                                                ' with one column added.
                                                                                                xxx += 15
                                                                                                gyo += 1
                                                                                            Else


                                                                                                If zzz = "1" Then
                                                                                                    ' The numerator is drawn whole in fnt on the line at
                                                                                                    ' yy, not raised, so a marker such as ^ or Æ inside
                                                                                                    ' it is drawn literally. "#12/1#" moves the pen 2 +
                                                                                                    ' 30 pixels and adds 2 columns.
                                                                                                    g3.DrawString(zz, fnt, Brushes.Black, xx + xxx, yy)
                                                                                                    xxx = xxx + zz.Length * 15
                                                                                                    gyo = gyo + zz.ToString.Length
                                                                                                Else
                                                                                                    ' Lengths count each marker as one character, so
                                                                                                    ' "√3" is a two-character numerator. A tie goes to
                                                                                                    ' the Else layout, where the denominator is the part
                                                                                                    ' shifted right.
                                                                                                    If zz.ToString.Length < zzz.ToString.Length Then

                                                                                                        ' fff centres the numerator over a longer
                                                                                                        ' denominator, using half of a 14-pixel cell per
                                                                                                        ' extra denominator character. For 1/12, fff = 7.
                                                                                                        fff = (zzz.ToString.Length - zz.ToString.Length) * 7
                                                                                                        ' ii is an absolute x on g3, since it already
                                                                                                        ' includes xx, while xxx is relative to xx. kk and
                                                                                                        ' mm are stored the same absolute way.
                                                                                                        ii = xx + xxx + 5
                                                                                                        ' These must be cleared per fraction, or a root in
                                                                                                        ' an earlier fraction would leave jj = 6 and stale
                                                                                                        ' kk and mm that would draw an overline here.
                                                                                                        jj = 0 : kk = 0 : ll = 0 : nn = 0 : mm = 0
                                                                                                        ' Walking zz by index with Substring leaves zz
                                                                                                        ' intact, unlike the root loop, which consumes its
                                                                                                        ' text as it goes.
                                                                                                        For J = 0 To zz.Length - 1
                                                                                                            ' A √ inside the numerator sets kk, the x where its
                                                                                                            ' overline begins. It also sets jj = 6, extra bar
                                                                                                            ' and advance width, and nn = 2, the denominator
                                                                                                            ' shift.
                                                                                                            If zz.Substring(J, 1) = "√" Then
                                                                                                                ' In this layout each numerator glyph, the root sign
                                                                                                                ' included, is drawn at ii + fff, while ii itself
                                                                                                                ' advances without fff. kk and mm are likewise
                                                                                                                ' stored without fff, and it is added when the
                                                                                                                ' overline is drawn below.
                                                                                                                g3.DrawString("√", fnt, Brushes.Black, ii + fff, yy - 12)
                                                                                                                kk = ii + 15 + 5
                                                                                                                ' The √ steps 17 pixels, but its overline is set to
                                                                                                                ' start 20 pixels past its left edge, 3 pixels right
                                                                                                                ' of where the next glyph is drawn.
                                                                                                                ii += 15 + 2
                                                                                                                jj = 6
                                                                                                                nn = 2
                                                                                                            Else
                                                                                                                If zz.Substring(J, 1) = "Æ" Then
                                                                                                                    ' Inside a numerator, Æ is + at yy - 14 and - at yy
                                                                                                                    ' - 4: the same 10-pixel gap as on the line, 12
                                                                                                                    ' pixels higher, in a 14-pixel step.
                                                                                                                    g3.DrawString("+", fnt, Brushes.Black, ii + fff, yy - 14)
                                                                                                                    g3.DrawString("-", fnt, Brushes.Black, ii + fff, yy - 4)
                                                                                                                    ii = ii + 14
                                                                                                                Else
                                                                                                                    If zz.Substring(J, 1) = "^" Then
                                                                                                                        ' Here ^ is a small 2 at yy - 10, 4 pixels right of
                                                                                                                        ' ii, in a 10-pixel step; the other layout puts it
                                                                                                                        ' at yy - 12.
                                                                                                                        g3.DrawString("2", fntt, Brushes.Black, ii + fff + 4, yy - 12 + 2)
                                                                                                                        ii = ii + 10
                                                                                                                    Else
                                                                                                                        If zz.Substring(J, 1) >= "a" And zz.Substring(J, 1) <= "z" Then
                                                                                                                            ' Lower-case numerator letters use fntcc at yy - 15,
                                                                                                                            ' 3 pixels above the fnt numerator row at yy - 12.
                                                                                                                            g3.DrawString(zz.Substring(J, 1), fntcc, Brushes.Black, ii + fff, yy - 12 - 5 + 2)
                                                                                                                        Else
                                                                                                                            g3.DrawString(zz.Substring(J, 1), fnt, Brushes.Black, ii + fff, yy - 12)
                                                                                                                        End If
                                                                                                                        ' Every other numerator character steps 14 pixels,
                                                                                                                        ' letters included, unlike the 15 or 22 used for
                                                                                                                        ' letters on the line.
                                                                                                                        ii = ii + 14
                                                                                                                    End If
                                                                                                                End If
                                                                                                                ' mm is where the root's overline stops: 5 pixels
                                                                                                                ' past the x at which the last + or - after the √
                                                                                                                ' was drawn. In √3+1 the line therefore covers only
                                                                                                                ' the 3.
                                                                                                                If jj = 6 Then
                                                                                                                    ' With the numerator starting at s, √3+1 puts the √
                                                                                                                    ' at s with kk = s + 20, the 3 at s + 17 and the +
                                                                                                                    ' at s + 31; ii is then s + 45, so mm = s + 36.
                                                                                                                    If zz.Substring(J, 1) = "+" Or zz.Substring(J, 1) = "-" Then
                                                                                                                        mm = ii + 5 - 14
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        Next
                                                                                                        ' Without a sign after the root, the line ends at ii
                                                                                                        ' + 5, 5 pixels past where another numerator glyph
                                                                                                        ' would start. Both ends get fff here because kk, mm
                                                                                                        ' and ii were kept without it.
                                                                                                        If jj = 6 Then g3.DrawLine(pen1b, kk + fff, yy - 11, If(mm > 0, mm, ii + 5) + fff, yy - 11)
                                                                                                        ' In this layout the denominator is not shifted:
                                                                                                        ' character K sits at xx + xxx + 5 + 15·K, a fixed
                                                                                                        ' 15-pixel grid whatever the glyph's width.
                                                                                                        For K = 0 To zzz.Length - 1
                                                                                                            ' Rows relative to the shifted yy: numerator fnt at
                                                                                                            ' yy - 12 (the caller's y), bar at yy + 13,
                                                                                                            ' denominator fnt at yy + 11, or yy + 15 once ver is
                                                                                                            ' set, denominator letters at yy + 8 and its small 2
                                                                                                            ' at yy + 13.
                                                                                                            If zzz.Substring(K, 1) >= "a" And zzz.Substring(K, 1) <= "z" Then
                                                                                                                g3.DrawString(zzz.Substring(K, 1), fntcc, Brushes.Black, xx + xxx + 5 + 15 * K, 23 + yy - 12 - 5 + 2)
                                                                                                            Else
                                                                                                                If zzz.Substring(K, 1) = "^" Then
                                                                                                                    g3.DrawString("2", fntt, Brushes.Black, xx + xxx + 5 + 15 * K, 23 + yy - 12 + 2)
                                                                                                                Else
                                                                                                                    If zzz.Substring(K, 1) = "ß" Then
                                                                                                                        ' ß and á draw their √ at yy + 15 whatever ver was,
                                                                                                                        ' and are the only denominator characters that
                                                                                                                        ' change ver.
                                                                                                                        g3.DrawString("√", fnt, Brushes.Black, xx + xxx + 5 + 15 * K, 23 + yy - 8)
                                                                                                                        ' ß and á in the denominator draw a √ whose overline
                                                                                                                        ' starts 25 pixels right of it and runs 10 or 25
                                                                                                                        ' pixels. They also set ver, so the rest of the
                                                                                                                        ' denominator sits 4 pixels lower. ver stays set,
                                                                                                                        ' even for later fractions in the same text, until a
                                                                                                                        ' Ý marker clears it.
                                                                                                                        ver = True
                                                                                                                        ' For K = 0 this overline runs from xx + xxx + 30 to
                                                                                                                        ' xx + xxx + 40 at yy + 16; the á branch below runs
                                                                                                                        ' it to xx + xxx + 55.
                                                                                                                        g3.DrawLine(pen1b, xx + xxx + 15 + 15 * (K + 1), 25 + yy - 9, xx + xxx + 15 + 15 * (K + 1) + 10, 25 + yy - 9)
                                                                                                                    Else
                                                                                                                        If zzz.Substring(K, 1) = "á" Then
                                                                                                                            g3.DrawString("√", fnt, Brushes.Black, xx + xxx + 5 + 15 * K, 23 + yy - 8)
                                                                                                                            ver = True
                                                                                                                            g3.DrawLine(pen1b, xx + xxx + 15 + 15 * (K + 1), 25 + yy - 9, xx + xxx + 15 + 15 * (K + 1) + 25, 25 + yy - 9)
                                                                                                                        Else
                                                                                                                            If ver = False Then
                                                                                                                                g3.DrawString(zzz.Substring(K, 1), fnt, Brushes.Black, xx + xxx + 5 + 15 * K, 23 + yy - 12)
                                                                                                                                g3.DrawString(zzz.Substring(K, 1), fnt, Brushes.Black, xx + xxx + 5 + 15 * K, 23 + yy - 12)

                                                                                                                            Else
                                                                                                                                g3.DrawString(zzz.Substring(K, 1), fnt, Brushes.Black, xx + xxx + 5 + 15 * K, 23 + yy - 8)
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        Next
                                                                                                        ' A allows 13 pixels per denominator character plus
                                                                                                        ' 5. The bar runs from xxx+5 to xxx+A+13, and the
                                                                                                        ' pen then moves A+12. For a denominator of "12", A
                                                                                                        ' = 31, the bar is 39 pixels long and the advance is
                                                                                                        ' 43.
                                                                                                        A = zzz.ToString.Length * 13 + 5
                                                                                                        g3.DrawLine(pen1b, xx + xxx + 5, 25 + yy - 12, xx + xxx + A + 13, 25 + yy - 12)
                                                                                                        xxx = xxx + A + 7 + 5
                                                                                                        ' With the 2-pixel lead, "#1/12#" takes 45 pixels in
                                                                                                        ' all and adds 3 columns.
                                                                                                        gyo = gyo + zzz.ToString.Length + 1
                                                                                                    Else
                                                                                                        ' When the numerator is at least as long as the
                                                                                                        ' denominator, fff shifts the denominator right by 7
                                                                                                        ' per extra numerator character. nn adds 2 more when
                                                                                                        ' the numerator holds a root.
                                                                                                        fff = (zz.ToString.Length - zzz.ToString.Length) * 7
                                                                                                        ii = xx + xxx + 5
                                                                                                        jj = 0 : kk = 0 : ll = 0 : nn = 0 : mm = 0
                                                                                                        ' This loop matches the one above except that
                                                                                                        ' nothing is shifted by fff: glyphs, kk and mm sit
                                                                                                        ' at ii directly, and ^ is drawn 2 pixels higher at
                                                                                                        ' yy - 12.
                                                                                                        For J = 0 To zz.Length - 1
                                                                                                            If zz.Substring(J, 1) = "√" Then
                                                                                                                g3.DrawString("√", fnt, Brushes.Black, ii, yy - 12)
                                                                                                                kk = ii + 15 + 5
                                                                                                                ii += 15 + 2
                                                                                                                jj = 6
                                                                                                                nn = 2
                                                                                                            Else
                                                                                                                If zz.Substring(J, 1) = "Æ" Then
                                                                                                                    g3.DrawString("+", fnt, Brushes.Black, ii, yy - 14)
                                                                                                                    g3.DrawString("-", fnt, Brushes.Black, ii, yy - 4)
                                                                                                                    ii = ii + 14
                                                                                                                Else
                                                                                                                    If zz.Substring(J, 1) = "^" Then
                                                                                                                        g3.DrawString("2", fntt, Brushes.Black, ii + 4, yy - 12)
                                                                                                                        ii = ii + 10
                                                                                                                    Else
                                                                                                                        If zz.Substring(J, 1) >= "a" And zz.Substring(J, 1) <= "z" Then
                                                                                                                            g3.DrawString(zz.Substring(J, 1), fntcc, Brushes.Black, ii, yy - 12 - 5 + 2)
                                                                                                                        Else
                                                                                                                            g3.DrawString(zz.Substring(J, 1), fnt, Brushes.Black, ii, yy - 12)
                                                                                                                        End If
                                                                                                                        ii = ii + 14
                                                                                                                    End If
                                                                                                                End If
                                                                                                                If jj = 6 Then
                                                                                                                    If zz.Substring(J, 1) = "+" Or zz.Substring(J, 1) = "-" Then
                                                                                                                        mm = ii + 5 - 14
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        Next
                                                                                                        ' The overline ends at mm when a sign followed the
                                                                                                        ' root (mm > 0) and lies before the numerator's end.
                                                                                                        ' Otherwise it ends 5 pixels past the last numerator
                                                                                                        ' character.
                                                                                                        If jj = 6 Then
                                                                                                            ' For "#√3/2#" with s = xx + xxx + 5: the √ is at s,
                                                                                                            ' the 3 at s + 17 and ii ends at s + 31, so ll = s +
                                                                                                            ' 36 and the overline runs from s + 20 to s + 36.
                                                                                                            ' fff = 7 and nn = 2 then put the 2 at s + 9.
                                                                                                            ll = ii + 5
                                                                                                            If ll > mm And mm > 0 Then
                                                                                                                g3.DrawLine(pen1b, kk, yy - 11, mm, yy - 11)
                                                                                                            Else
                                                                                                                g3.DrawLine(pen1b, kk, yy - 11, ll, yy - 11)
                                                                                                            End If
                                                                                                        End If

                                                                                                        For K = 0 To zzz.Length - 1
                                                                                                            If zzz.Substring(K, 1) >= "a" And zzz.Substring(K, 1) <= "z" Then
                                                                                                                ' Lower-case letters and the small 2 take the same
                                                                                                                ' fff + nn shift as other denominator characters,
                                                                                                                ' but their rows do not move when ver is set.
                                                                                                                g3.DrawString(zzz.Substring(K, 1), fntcc, Brushes.Black, xx + xxx + 5 + fff + nn + 15 * K, 23 + yy - 12 - 5 + 2)
                                                                                                            Else
                                                                                                                If zzz.Substring(K, 1) = "^" Then
                                                                                                                    g3.DrawString("2", fntt, Brushes.Black, xx + xxx + 5 + fff + nn + 15 * K, 23 + yy - 12 + 2)
                                                                                                                Else
                                                                                                                    If zzz.Substring(K, 1) = "ß" Then
                                                                                                                        g3.DrawString("√", fnt, Brushes.Black, xx + xxx + 5 + fff + nn + 15 * K, 23 + yy - 8)
                                                                                                                        ver = True
                                                                                                                        ' fff and nn shift the ß and á overlines by the same
                                                                                                                        ' amount as the √ they follow, so each line keeps
                                                                                                                        ' its 25-pixel offset from that √.
                                                                                                                        g3.DrawLine(pen1b, xx + xxx + 15 + fff + nn + 15 * (K + 1), 25 + yy - 9, xx + xxx + 15 + fff + nn + 15 * (K + 1) + 10, 25 + yy - 9)
                                                                                                                    Else
                                                                                                                        If zzz.Substring(K, 1) = "á" Then
                                                                                                                            g3.DrawString("√", fnt, Brushes.Black, xx + xxx + 5 + fff + nn + 15 * K, 23 + yy - 8)
                                                                                                                            ver = True
                                                                                                                            g3.DrawLine(pen1b, xx + xxx + 15 + fff + nn + 15 * (K + 1), 25 + yy - 9, xx + xxx + 15 + fff + nn + 15 * (K + 1) + 25, 25 + yy - 9)
                                                                                                                        Else
                                                                                                                            If ver = False Then
                                                                                                                                g3.DrawString(zzz.Substring(K, 1), fnt, Brushes.Black, xx + xxx + 5 + fff + nn + 15 * K, 23 + yy - 12)
                                                                                                                            Else
                                                                                                                                g3.DrawString(zzz.Substring(K, 1), fnt, Brushes.Black, xx + xxx + 5 + fff + nn + 15 * K, 23 + yy - 8)
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                        Next
                                                                                                        ' A allows 14 pixels per numerator character plus 5,
                                                                                                        ' and jj adds 6 when there is a root. For 12/5
                                                                                                        ' without a root, A = 33, the bar runs from xxx+5 to
                                                                                                        ' xxx+40 and the advance is 40.
                                                                                                        A = zz.ToString.Length * 14 + 5
                                                                                                        g3.DrawLine(pen1b, xx + xxx + 5, 25 + yy - 12, xx + xxx + A + 7 + jj, 25 + yy - 12)
                                                                                                        ' With a root, jj = 6 lengthens both: "#√3/2#" gives
                                                                                                        ' A = 33, a bar from xxx + 5 to xxx + 46 and a
                                                                                                        ' 46-pixel advance.
                                                                                                        xxx = xxx + A + 7 + 5 + jj - 5
                                                                                                        ' For "#12/5#" this adds 3 columns, and with the
                                                                                                        ' 2-pixel lead the fraction takes 42 pixels in all.
                                                                                                        gyo = gyo + zz.ToString.Length + 1
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        Else
                                                                                            ' A character whose Length equals its LenB counts
                                                                                            ' one column and moves 14 pixels. Any other counts
                                                                                            ' two columns and moves 28, or 12 for °. The column
                                                                                            ' limit in the wrap test therefore treats those
                                                                                            ' characters as double width.
                                                                                            g3.DrawString(Microsoft.VisualBasic.Left(st, 1), fnt, Brushes.Black, xx + xxx, yy)
                                                                                            If Microsoft.VisualBasic.Left(st, 1).Length = LenB(Microsoft.VisualBasic.Left(st, 1)) Then
                                                                                                xxx += 14
                                                                                                gyo += 1
                                                                                            Else
                                                                                                ' ° reaches here only when its LenB differs from its
                                                                                                ' Length; it then adds 2 columns but moves only 12
                                                                                                ' pixels, less than a single-column character's 14.
                                                                                                If Microsoft.VisualBasic.Left(st, 1) = "°" Then
                                                                                                    xxx += 12
                                                                                                Else
                                                                                                    xxx += 28
                                                                                                End If
                                                                                                gyo += 2
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If

                                                                        End If
                                                                    End If

                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' gyo counts half-width columns, so su is a line width in full-width characters. A
            ' line wraps after su*2 columns or past 27*su pixels, whichever comes first; su = 20
            ' wraps at 40 columns or past 540 pixels. The test runs only after a whole token has
            ' been drawn, so a root, fraction or $ group is never split and may run past the
            ' limit.
            If gyo >= su * 2 Or xxx > 27 * su Then
                ' st still begins with the character just drawn, so Mid(st, 2, 1) is the next one.
                ' A period or comma that would open the next line is drawn at the end of this one
                ' instead.
                Dim ss As String = Mid(st, 2, 1)
                ' Mid returns an empty string when st has no second character, so nothing is
                ' pulled up after the last character. Only the ideographic and half-width full
                ' stops and the full-width and ASCII commas are pulled up; any other character
                ' starts the next line as usual.
                If ss = "。" Or ss = "，" Or ss = "," Or ss = "｡" Then
                    ' The punctuation is drawn at xx + xxx, the end of the line just finished,
                    ' before xxx is reset, so it adds neither pixels nor columns.
                    g3.DrawString(Mid(st, 2, 1), fnt, Brushes.Black, xx + xxx, yy)
                    ' Adding a space and removing the first character, together with the Remove at
                    ' the bottom, drops both the current character and the punctuation in one
                    ' pass. The extra space makes up for the punctuation used up here.
                    st += " "
                    st = st.Remove(0, 1)
                End If
                hhh = xxx
                ' With su at 0 or below the wrap test passes after every pass, so each character
                ' or token starts its own line.
                gyo = 0
                ' Lines are hsize = 40 pixels apart, and xxx and gyo restart at the left edge. hhh
                ' keeps the width of the line just finished.
                yy = yy + hsize
                ' ver is not reset at a wrap, so a Þ before a break still lowers denominators
                ' after it.
                xxx = 0
            End If
            st = st.Remove(0, 1)

        Next

        ' Only the scratch graphics and bitmap made here are disposed; g3, the fonts and pen1b
        ' were assigned before the call and stay open.
        g1.Dispose()
        bmp1.Dispose()
    End Sub

    ''' <summary>
    ''' Returns aa*bb divided by the largest common divisor found among 1 to 200. That is the least
    ''' common multiple only when the greatest common divisor is 200 or less. For 12 and 18: cc = 6,
    ''' dd = 2, ee = 3, result 36. ff = 1 always divides, so cc is at least 1, and a zero argument
    ''' gives 0. The loop always makes 200 passes.
    ''' </summary>
    Function Smallbai(ByVal aa As Integer, ByVal bb As Integer) As Integer
        ' cc ends as the largest ff from 1 to |aa| that divides both arguments; dd and ee are aa
        ' and bb with that factor taken out.
        Dim cc, dd, ee, ff As Integer
        ff = 1
        ' Do ... Loop Until tests at the bottom, so ff = 1 is always checked, even when aa is 0,
        ' which leaves cc = 1 and a result of 0. For nonzero aa every common divisor is at most
        ' |aa|, so the loop makes |aa| passes, cc is the greatest common divisor and the result's
        ' absolute value is the least common multiple.
        Do
            If aa Mod ff = 0 And bb Mod ff = 0 Then
                ' With bb = 0 every ff divides bb, so cc becomes |aa| and the result is 0.
                cc = ff
            End If
            ' Math.Abs throws OverflowException for Integer.MinValue, so that value of aa fails at
            ' the first test.
            ff += 1
        Loop Until ff > Math.Abs(aa)
        ' cc divides both numbers, so the divisions come out whole and nothing is lost when the
        ' result goes back to Integer.
        dd = aa / cc : ee = bb / cc
        ' dd·ee·cc equals aa·bb / cc. For 4 and 6, cc = 2, dd = 2 and ee = 3, giving 12; for -4
        ' and 6 it gives -12, so the sign follows the product of the arguments. The product can
        ' leave the Integer range for large arguments with a small common divisor.
        Smallbai = dd * ee * cc

    End Function
End Class
