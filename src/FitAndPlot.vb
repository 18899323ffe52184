''' <summary>
''' FitAndPlot fits weighted (x, y) points piecewise to a sum of temperature terms and reads the
''' input data those fits use. Range walks each stretch between split markers, builds a weighted
''' design matrix over a candidate window, calls solvef for least-squares coefficients, and narrows
''' the window until every weighted residual is within tolerance. It then rounds the coefficients
''' into rslt and records the window bounds in npr. solvef reduces the rows with plane rotations
''' into a packed triangle and back-substitutes. FapIn reads a header, per-phase point counts,
''' points and transition data from an open file into the same 1-based arrays Range takes.
''' </summary>
Public NotInheritable Class FitAndPlot

    ''' <summary>
    ''' The private constructor keeps the class from being instantiated, so callers use only the
    ''' shared members.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Range increments number_of_ranges and never resets it, so the caller sets its start value;
    ''' at most 20 ranges are written, one rslt and npr row each.
    ''' </summary>
    Public Shared Sub Range(LMIN As Integer, LMAX As Integer, ISPLIT() As Integer, KPHAS As Integer, tolerance As Double, x() As Double, y() As Double, weight() As Double,
                             ByRef rslt(,) As Double, transition_data(,) As Double, fitted_transition_data(,) As Double,
                             powers_of_t() As Double, rounding_limits() As Double, ByRef number_of_ranges As Integer,
                             npr(,) As Integer, number_of_temperature_terms As Integer)
        ' Fit data points, x, with lmin <= n <= lmax to the specified
        ' temperature-dependence
        ' Uses the same array structures as are used in MELBEMEX.
        ' Subroutine RANGE in MELBEMEX has been CHANGED to call this subroutine.
        ' tolerance is the maximum weighted difference, y-YCALCULATED.
        ' rslt(*,*) array is for results.
        ' npr(*, 1) and npr(*, 2) specify first and last point of each range.
        Dim A(500, 10) As Double
        ' YOBS first holds the weighted observations and is then overwritten with fitted values;
        ' the local sizes cap a window at 500 points and 10 terms.
        Dim YOBS(500) As Double
        Dim C2(10) As Double
        '
        Dim I As Integer
        For I = 1 To 10
            C2(I) = 0.0
        Next I
        ' With dropx at 0.5, each failed fit halves the gap between the last end that passed and
        ' the last end that failed.
        Dim dropx As Double = 0.5
        Dim N As Integer
        Dim NMIN As Integer
        Dim IFAIL As Integer
        Dim M As Integer
        Dim M2 As Integer
        Dim MOLD As Integer
        Dim MMIN As Integer
        Dim MMAX As Integer
        Dim NC3 As Integer
        Dim NC4 As Integer
        Dim N3 As Integer
        Dim WEIGHTI As Double
        Dim J As Integer
        Dim M1 As Integer = 0
        '
        N = LMIN
        Do
            ' Each new range starts one point before the previous end, so neighbouring ranges
            ' share a boundary point, but it never starts before LMIN.
            NMIN = System.Math.Max(N - 1, LMIN)
            '
            '  Define region to which fit may be extended
            '
            M = NMIN
            ' M advances to the first point with a zero split marker or to LMAX, so N becomes the
            ' end of the current segment.
            Do While M < LMAX And ISPLIT(M) <> 0
                M += 1
            Loop
            N = M
            '
            '  Find phase to which points belong
            '
            M1 = 0
            ' M1 counts the positive-weight points, and M2 ends at the last of the first
            ' (number_of_temperature_terms - 1) such points; with 3 terms and positive points 5, 6
            ' and 7, M2 = 6.
            For I = NMIN To N
                If weight(I) > 0.0 Then
                    M1 += 1
                    If M1 < number_of_temperature_terms Then
                        M2 = I
                    End If
                End If
            Next I
            ' A segment with no weighted points is recorded as a range without a fit, and the jump
            ' to Case3 skips writing coefficients to rslt.
            If M1 = 0 Then
                '  Zero weight points
                number_of_ranges += 1
                If (number_of_ranges > 20) Then
                    Exit Do
                End If
                MMIN = NMIN
                MMAX = N
                IFAIL = 1
                GoTo Case3
            End If
            ' MOLD fits fewer terms when there are fewer weighted points, so the system is never
            ' underdetermined.
            MOLD = Math.Min(M1, number_of_temperature_terms)
            '
            '  Fit data at mmin...n2 and adjust limits until the corresponding fitted line is
            '  within specified tolerance over whole range of fit
            '
            NC3 = 0
            NC4 = N
            '
            '  nc3 counts the fit attempts for a given phase starting-point
            '
            MMIN = NMIN
Case0:      MMAX = N
            ' This keeps at least MOLD points in the window; with N = 20 and MOLD = 4, an MMIN of
            ' 18 becomes 17.
            MMIN = Math.Min(MMIN, N - MOLD + 1)
            ' N3 is the largest window end known to fit and serves as the lower bound of the
            ' search.
            N3 = Math.Max(MMIN + MOLD - 2, M2 - 1)
            '
            '  mold = number of temperature dependent terms fitted
            '
            Do
                M1 = MMAX - MMIN + 1
                NC3 += 1
                For I = 1 To M1
                    M = MMIN + I - 1
                    WEIGHTI = 0.0
                    ' The first and next-to-last window points get a weight of at least 10, unless
                    ' they sit at the overall LMIN or LMAX, which pins the fit where ranges join.
                    If M = MMIN Or M = MMAX - 1 Then
                        If weight(M) > 0.0 And M + 1 <> LMAX And M <> LMIN Then
                            WEIGHTI = 10.0
                        End If
                    End If
                    WEIGHTI = Math.Max(WEIGHTI, weight(M))
                    YOBS(I) = y(M) * WEIGHTI
                    For J = 1 To MOLD
                        ' A power below 90 gives x^p, the code 99 gives ln x, and the code 100
                        ' gives x ln x.
                        If powers_of_t(J) < 90.0 Then
                            A(I, J) = WEIGHTI * Math.Pow(x(M), powers_of_t(J))
                        ElseIf powers_of_t(J) = 99.0 Then
                            A(I, J) = WEIGHTI * Math.Log(x(M))
                        ElseIf powers_of_t(J) = 100.0 Then
                            A(I, J) = WEIGHTI * x(M) * Math.Log(x(M))
                        End If
                    Next J
                Next I
                '
                '  Prepare arrays for subroutine solvef
                '
                solvef(500, M1, MOLD, 55, A, YOBS, C2, IFAIL)
                '
                '
                If IFAIL = 1 OrElse IFAIL = 2 Then
                    ' On a solver failure Range returns immediately, leaving number_of_ranges and
                    ' npr as set by the last completed range.
                    Return
                End If
                '  yobs replaced by fitted values (IFAIL=0)
                '*************************************************************
                For I = 1 To M1
                    M = MMIN + I - 1
                    YOBS(I) = 0.0
                    For J = 1 To MOLD
                        If powers_of_t(J) < 90.0 Then
                            YOBS(I) = YOBS(I) + C2(J) * Math.Pow(x(M), powers_of_t(J))
                        ElseIf powers_of_t(J) = 99.0 Then
                            YOBS(I) = YOBS(I) + C2(J) * Math.Log(x(M))
                        ElseIf powers_of_t(J) = 100.0 Then
                            YOBS(I) = YOBS(I) + C2(J) * x(M) * Math.Log(x(M))
                        End If
                    Next J
                Next I
                For I = MMIN To MMAX
                    M = I - MMIN + 1
                    If weight(I) > 0.0 Then
                        ' A point fails if its residual times sqrt(weight) exceeds tolerance, but
                        ' only when the window has more points than terms; with exactly MOLD
                        ' points the fit passes through them.
                        If Math.Abs(y(I) - YOBS(M)) * Math.Sqrt(weight(I)) > tolerance And M1 > MOLD Then
                            GoTo Case1
                        End If
                    End If
                Next I
                ' After a pass, this end becomes the last good end; if it is short of N, the
                ' search tries to extend toward NC4.
                N3 = MMAX
                If MMAX <> N Then
                    GoTo Case2
                End If
                Exit Do
                '
                '
Case1:          NC4 = MMAX
' With N3 = 10, NC4 = 20 and dropx 0.5, MMAX = 10 + Int(5.49) = 15; once the gap is 1 or less, it
' falls back to N3 and stops if already there.
Case2:          If NC4 - N3 > 1 Then
                    MMAX = CInt(N3 + Int((NC4 - N3) * dropx + 0.49))
                Else
                    If MMAX = N3 Then
                        Exit Do
                    End If
                    MMAX = N3
                End If
            Loop

            ' A range past the 20th is neither counted into rslt nor recorded.
            number_of_ranges += 1
            If (number_of_ranges > 20) Then
                Exit Do
            End If
            Dim C3 As Double
            ' The fudge term nudges values lying exactly on a rounding boundary.
            Dim fudge = 0.0000000001 ' added 23 Feb 2016 on advise from numerical analyst
            For I = 1 To MOLD
                C3 = C2(I)
                If C3 < 0.0 Then
                    ' Coefficients round to a multiple of rounding_limits(I), symmetrically for
                    ' both signs; for C3 = 1234.56 and limit 0.1, Int(12345.6 + 0.49) = 12346
                    ' gives 1234.6.
                    C3 = Fix((C3 - rounding_limits(I) * 0.49) / rounding_limits(I) - Math.Abs(C3) * fudge) * rounding_limits(I)
                ElseIf C3 > 0.0 Then
                    C3 = Int((C3 + rounding_limits(I) * 0.49) / rounding_limits(I) + Math.Abs(C3) * fudge) * rounding_limits(I)
                End If
                ' A rounded coefficient no larger in magnitude than one rounding step is stored as
                ' zero.
                If Math.Abs(C3) > rounding_limits(I) Then
                    rslt(number_of_ranges, I) = C3
                Else
                    rslt(number_of_ranges, I) = 0.0
                End If
            Next I
Case3:      '  record the temperature range

            npr(number_of_ranges, 1) = MMIN
            npr(number_of_ranges, 2) = MMAX
            ' The range's transition temperature defaults to x at its next-to-last point; a range
            ' reaching LMAX takes phase KPHAS's transition data instead.
            fitted_transition_data(number_of_ranges, 1) = x(npr(number_of_ranges, 2) - 1)
            If MMAX >= LMAX Then
                fitted_transition_data(number_of_ranges, 1) = transition_data(KPHAS, 1)
                fitted_transition_data(number_of_ranges, 2) = transition_data(KPHAS, 2)
            End If
            ' If the window stopped short of N, the next window starts at MMAX-1, overlapping this
            ' one; if it reached N below LMAX, the outer loop continues from the split.
            If MMAX < LMAX Then
                '  nmin is starting point for next range
                If MMAX < N Then
                    MMIN = MMAX - 1
                    GoTo Case0
                End If
            Else
                Exit Do
            End If
        Loop

    End Sub

    ''' <summary>
    ''' solvef computes least-squares coefficients by rotating each row into packed upper-triangular
    ''' U3 and the right-hand side into P5, then back-substituting into P5. It needs N6 &gt;= M1, LU
    ''' &gt;= M1(M1+1)/2 and LX2 &gt;= N6, or IFAIL is 2; U2 limits M1 to 10.
    ''' </summary>
    Private Shared Sub solvef(LX2 As Integer, N6 As Integer, M1 As Integer, LU As Integer, X2(,) As Double,
                                          Y2() As Double, P5() As Double, ByRef IFAIL As Integer)
        '
        '  fit arrays x(n,m), y(n), n=1,...,N, m=1,...,M1
        '  LX2 = maximum value of n, LU is max n*(n+1)/2
        '  Minimum bias fit
        Dim U2(10) As Double
        Dim U3(55) As Double

        Dim H1 As Double
        Dim H2 As Double
        Dim H3 As Double
        Dim H4 As Double
        Dim H5 As Double
        Dim H6 As Double

        Dim H9 As Double

        Dim X3 As Double
        Dim KSTART As Integer
        Dim M9 As Integer
        Dim I As Integer
        Dim J As Integer
        '  X array replaced by X - P array
        M9 = CInt(M1 * (M1 + 1) / 2)
        IFAIL = 1
        If N6 < M1 Or LU < M9 Or LX2 < N6 Then
            IFAIL = 2
            Return
        End If
        IFAIL = 0
        For I = 1 To M9
            If I <= M1 Then
                P5(I) = 0.0
            End If
            U3(I) = 0.0
        Next I
        H9 = 0.0
        KSTART = 2 * M1 + 3
        Dim KK As Integer
        Dim KK1 As Integer
        For J = 1 To N6
            For I = 1 To M1
                U2(I) = X2(J, I)
            Next I
            X3 = Y2(J)
            For I = 1 To M1
                If U2(I) <> 0.0 Then
                    ' KK is the packed index of row I's diagonal; for M1 = 3, rows occupy 1..3,
                    ' 4..5 and 6, giving KK = 1, 4, 6.
                    KK = CInt(I * (KSTART - I) / 2 - M1)
                    If Math.Abs(U2(I)) > Math.Abs(U3(KK)) Then
                        ' The hypotenuse is scaled by the larger magnitude to avoid overflow, and
                        ' U2(I) is known nonzero.
                        H1 = Math.Abs(U2(I) * Math.Sqrt(1.0 + Math.Pow(U3(KK) / U2(I), 2.0)))
                    Else
                        H1 = Math.Abs(U3(KK) * Math.Sqrt(1.0 + Math.Pow(U2(I) / U3(KK), 2.0)))
                    End If
                    '    Jacobi rotations reduce x array to unit upper triangular matrix
                    H2 = U3(KK) / H1
                    H3 = U2(I) / H1
                    KK1 = I
                    For KK2 = 0 To M1 - I
                        H4 = U3(KK)
                        H5 = U2(KK1)
                        U3(KK) = H2 * H4 + H3 * H5
                        U2(KK1) = H2 * H5 - H3 * H4
                        KK += 1
                        KK1 += 1
                    Next KK2
                    H4 = P5(I)
                    P5(I) = H2 * H4 + H3 * X3
                    X3 = H2 * X3 - H3 * H4
                End If
            Next I
            H9 += Math.Pow(X3, 2.0)
        Next J
        'Note that h9 is the lowest possible sum of squares
        'Backwards substitution solves upper triangular matrix for fit coefficient vector

        KSTART = CInt(M1 * (M1 + 1) / 2 + 1)
        For I = M1 To 1 Step -1
            KSTART -= 1
            KK = M1
            H6 = P5(I)
            If M1 <> I Then
                For J = I + 1 To M1
                    H6 = H6 - U3(KSTART) * P5(KK)
                    KSTART -= 1
                    KK -= 1
                Next J
            End If
            ' A near-zero diagonal means the columns are dependent, and no coefficients are
            ' produced.
            If Math.Abs(U3(KSTART)) < 1.0E-30 Then
                IFAIL = 2
                Return
            End If
            ' By this point KK has dropped back to I, so P5(I) is replaced by its coefficient.
            P5(KK) = H6 / U3(KSTART)
        Next I
        '
        '
    End Sub

    ''' <summary>
    ''' FapIn expects four text lines, a line holding h0, dfh and s298, and a phase count. For each
    ''' phase it then expects a line of five counts, that many "x y" lines, and a transition line.
    ''' ipcnt(K) is the cumulative point count through phase K, and iinp becomes 1 only after every
    ''' phase is read.
    ''' </summary>
    Public Shared Sub FapIn(FileNum As Integer, ByRef iinp As Integer, ByRef iform As Integer, x() As Double, y() As Double, transition_data(,) As Double,
                            ByRef nphas As Integer, npoint(,) As Integer, ByRef n As Integer, ByRef ncode As String,
                            ByRef sname As String, ByRef source As String, ByRef ecode As String,
                            ByRef h0 As Double, ByRef dfh As Double, ByRef s298 As Double, ipcnt() As Integer)
        Dim note(500) As Integer
        iinp = 0
        ncode = LineInput(FileNum)
        sname = LineInput(FileNum)
        source = LineInput(FileNum)
        ecode = LineInput(FileNum)
        Dim params As String() = Utils.SplitParams(LineInput(FileNum))
        h0 = CDbl(params(0))
        dfh = CDbl(params(1))
        s298 = CDbl(params(2))
        nphas = CInt(LineInput(FileNum))
        Dim K1 As Integer = 0
        n = 0
        For K = 1 To nphas
            params = Utils.SplitParams(Trim(LineInput(FileNum)))
            npoint(K, 1) = CInt(params(0))
            npoint(K, 2) = CInt(params(1))
            npoint(K, 3) = CInt(params(2))
            npoint(K, 4) = CInt(params(3))
            npoint(K, 5) = CInt(params(4))
            npoint(K, 6) = 0
            For L = 1 To 5
                npoint(K, 6) = npoint(K, 6) + npoint(K, L)
            Next L
            n = n + npoint(K, 6)
            ipcnt(K) = n
            For L = 1 To npoint(K, 6)
                K1 += 1
                params = Utils.SplitParams(Trim(LineInput(FileNum)))
                x(K1) = CDbl(params(0))
                y(K1) = CDbl(params(1))
            Next L
            If K1 <> n Then
                Exit Sub
            End If
            params = Utils.SplitParams(Trim(LineInput(FileNum)))
            transition_data(K, 1) = CDbl(params(0))
            transition_data(K, 2) = CDbl(params(1))
        Next K

        iinp = 1
        iform = 0
    End Sub
End Class
