' Stand-in for melbemex_cmd.exe, the command-line engine. MELBEMEX Studio's GPH window
' (GPHForm.RunMELBEMEX) writes start.mac, copies the .gph result file beside it and starts
' "melbemex_cmd.exe start.mac" in that folder. The real program cannot be had here; this one
' reads the macro, takes the abscissa and ordinate it names from the .gph file, and writes:
'   PLOT GO               the metafile named by [METAFILE= (read by GraphicsForm.LoadMetafile);
'   PLOT TAB SPREADSHEET  the same series as comma-separated text, to [STUDIO_GTB_FILENAME=.
' A command it does not know: one line on standard error and exit code 1.
'
' The .gph file (text, "!" starts a comment line; numbers in the invariant culture):
'   GPH 1 / TEMPUNIT <code> / TEMPFIXED <0|1> / COMPONENT <name> / PHASE <name> /
'   SUBSTANCE <phase number> <name> /
'   ROW <k> <T K> <P Pa> <amount mass of each phase> <amount mass of each component in each
'       phase, phase outer, component inner> <H J> <S J/K> <G J> <Cp J/K>
' The abscissa DEFAULT is the temperature when TEMPFIXED is 0, else the step number k.
' A substance's amount (or mass) is that of the component with the same name in the
' substance's phase, or that of its whole phase when no component has its name.

Imports System.Globalization

Module Program

    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private Const Undefined As Double = -1234567

    ' The .gph file
    Private tempFixed As Boolean
    Private comps As New List(Of String)
    Private phases As New List(Of String)
    Private subPhase As New List(Of Integer)
    Private subName As New List(Of String)
    Private rows As New List(Of Double())

    ' What the macro asked for
    Private settings As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private absCmd As String = "DEFAULT"
    Private ordCmd As String = ""
    Private absLog, absRecip, ordLog, ordRecip As Boolean
    Private absLim, ordLim As Double()
    Private title As String = ""
    Private tempScale As Double = 1, tempShift As Double = 0, tempName As String = "K"
    Private presScale As Double = 1, presName As String = "Pa"

    ' The series of the current plot
    Private seriesNames As New List(Of String)
    Private seriesFuncs As New List(Of Func(Of Double(), Double))

    Function Main(ByVal args As String()) As Integer
        Try
            If args.Length < 1 Then Throw New ApplicationException("usage: melbemex_cmd <macro file>")
            For Each line As String In File.ReadAllLines(args(0))
                If Not RunLine(line.Trim) Then Exit For
            Next
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine("melbemex_cmd: " & ex.Message)
            Return 1
        End Try
    End Function

    ' Runs one macro line; False after EXIT.
    Private Function RunLine(ByVal line As String) As Boolean
        If line = "" Then Return True
        If line.StartsWith("[") Then
            Dim eq As Integer = line.IndexOf("="c)
            If eq < 0 Then
                settings(line.Substring(1).Trim) = ""
            Else
                settings(line.Substring(1, eq - 1).Trim) = line.Substring(eq + 1).Trim
            End If
            Return True
        End If
        If line.EndsWith("!") Then line = line.Substring(0, line.Length - 1).Trim
        If line = "" Then Return True
        Dim word As String() = line.Split(New Char() {" "c, vbTab(0)}, StringSplitOptions.RemoveEmptyEntries)
        Dim rest1 As String = RestAfter(line, 1)
        Dim rest2 As String = RestAfter(line, 2)
        Dim w1 As String = If(word.Length > 1, word(1).ToUpperInvariant, "")
        Select Case word(0).ToUpperInvariant
            Case "MULTIPHASE", "RETURN"
            Case "EXIT"
                Return False
            Case "PLOT"
                If w1 = "FILE" Then
                    LoadGph(Unquote(rest2))
                ElseIf w1 = "TITLE" Then
                    title = Unquote(rest2)
                ElseIf w1 = "GO" Then
                    WritePlot(Setting("METAFILE"))
                ElseIf w1 = "TAB" AndAlso rest2.ToUpperInvariant = "SPREADSHEET" Then
                    WriteTable(Setting("STUDIO_GTB_FILENAME"))
                Else
                    Unknown(line)
                End If
            Case "ABSCISSA", "ORDINATE"
                Dim isAbs As Boolean = (word(0).ToUpperInvariant = "ABSCISSA")
                If w1 = "LOG" Then
                    If isAbs Then absLog = YesNo(rest2, line) Else ordLog = YesNo(rest2, line)
                ElseIf w1 = "RECIPROCAL" Then
                    If isAbs Then absRecip = YesNo(rest2, line) Else ordRecip = YesNo(rest2, line)
                ElseIf w1 = "LIMITS" Then
                    If word.Length <> 4 Then Unknown(line)
                    Dim lim As Double() = {Num(word(2)), Num(word(3))}
                    If isAbs Then absLim = lim Else ordLim = lim
                ElseIf rest1 = "" Then
                    Unknown(line)
                ElseIf isAbs Then
                    absCmd = rest1
                Else
                    ordCmd = rest1
                End If
            Case "UNITS"
                ' Values from the .gph are in K and Pa.
                Select Case w1 & " " & rest2.ToUpperInvariant
                    Case "TEMPERATURE KELVIN" : tempScale = 1 : tempShift = 0 : tempName = "K"
                    Case "TEMPERATURE CELSIUS" : tempScale = 1 : tempShift = -273.15 : tempName = "deg C"
                    Case "TEMPERATURE FAHRENHEIT" : tempScale = 1.8 : tempShift = -459.67 : tempName = "deg F"
                    Case "TEMPERATURE RANKINE" : tempScale = 1.8 : tempShift = 0 : tempName = "R"
                    Case "PRESSURE PASCAL" : presScale = 1 : presName = "Pa"
                    Case "PRESSURE ATMOSPHERE" : presScale = 1 / 101325 : presName = "atm"
                    Case "PRESSURE BAR" : presScale = 0.00001 : presName = "bar"
                    Case Else : Unknown(line)
                End Select
            Case Else
                Unknown(line)
        End Select
        Return True
    End Function

#Region "Small helpers"

    Private Sub Unknown(ByVal what As String)
        Throw New ApplicationException("unknown command: " & what)
    End Sub

    ' The text after the first n words of a line.
    Private Function RestAfter(ByVal line As String, ByVal n As Integer) As String
        Dim s As String = line.Trim
        For i As Integer = 1 To n
            Dim sp As Integer = s.IndexOfAny(New Char() {" "c, vbTab(0)})
            If sp < 0 Then Return ""
            s = s.Substring(sp).Trim
        Next
        Return s
    End Function

    Private Function Unquote(ByVal s As String) As String
        s = s.Trim
        If s.Length >= 2 AndAlso (s(0) = "'"c Or s(0) = """"c) AndAlso s(s.Length - 1) = s(0) Then s = s.Substring(1, s.Length - 2)
        Return s
    End Function

    Private Function YesNo(ByVal s As String, ByVal line As String) As Boolean
        If s.ToUpperInvariant = "YES" Then Return True
        If s.ToUpperInvariant <> "NO" Then Unknown(line)
        Return False
    End Function

    Private Function Num(ByVal s As String) As Double
        Dim v As Double
        If Not Double.TryParse(s, NumberStyles.Float, Inv, v) Then Throw New ApplicationException("not a number: " & s)
        Return v
    End Function

    Private Function Setting(ByVal key As String) As String
        If Not settings.ContainsKey(key) OrElse settings(key) = "" Then Throw New ApplicationException("no [" & key & "= setting")
        Return settings(key)
    End Function

    Private Function Fmt(ByVal v As Double) As String
        Return v.ToString("G12", Inv)
    End Function

    ' Text for a quoted metafile or table field.
    Private Function Quoted(ByVal s As String) As String
        Return """" & s.Replace("""", "'") & """"
    End Function

#End Region

#Region "The .gph file"

    Private Sub LoadGph(ByVal name As String)
        comps.Clear() : phases.Clear() : subPhase.Clear() : subName.Clear() : rows.Clear()
        For Each raw As String In File.ReadAllLines(name)
            Dim line As String = raw.Trim
            If line = "" OrElse line.StartsWith("!") Then Continue For
            Dim key As String = line.Split(" "c)(0).ToUpperInvariant
            Dim rest As String = RestAfter(line, 1)
            Select Case key
                Case "TEMPFIXED"
                    tempFixed = (rest = "1")
                Case "COMPONENT"
                    comps.Add(rest)
                Case "PHASE"
                    phases.Add(rest)
                Case "SUBSTANCE"
                    subPhase.Add(CInt(Num(rest.Split(" "c)(0))))
                    subName.Add(RestAfter(rest, 1))
                Case "ROW"
                    Dim r As Double() = rest.Split(New Char() {" "c, vbTab(0)}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) Num(s)).ToArray()
                    If r.Length <> 3 + 2 * phases.Count * (1 + comps.Count) + 4 Then Throw New ApplicationException("malformed ROW in " & name)
                    rows.Add(r)
            End Select
        Next
        If comps.Count = 0 Or phases.Count = 0 Or rows.Count = 0 Then Throw New ApplicationException("no components, phases or rows in " & name)
    End Sub

    ' Amount (mol) or mass (kg) of phase p (0-based) in row r.
    Private Function PhaseVal(ByVal r As Double(), ByVal p As Integer, ByVal mass As Boolean) As Double
        Return r(3 + 2 * p + If(mass, 1, 0))
    End Function

    ' Amount or mass of component c in phase p (both 0-based).
    Private Function CompVal(ByVal r As Double(), ByVal p As Integer, ByVal c As Integer, ByVal mass As Boolean) As Double
        Return r(3 + 2 * phases.Count + 2 * (p * comps.Count + c) + If(mass, 1, 0))
    End Function

    ' Amount or mass of component c summed over the phases listed.
    Private Function CompIn(ByVal r As Double(), ByVal ps As List(Of Integer), ByVal c As Integer, ByVal mass As Boolean) As Double
        Return ps.Sum(Function(p) CompVal(r, p, c, mass))
    End Function

    Private Function AllPhases() As List(Of Integer)
        Return Enumerable.Range(0, phases.Count).ToList()
    End Function

    ' The thermal value at offset i after the phase and component pairs (0 H, 1 S, 2 G, 3 Cp).
    Private Function Thermal(ByVal r As Double(), ByVal i As Integer) As Double
        Return r(3 + 2 * phases.Count * (1 + comps.Count) + i)
    End Function

    ' Amount or mass of substance s (0-based), see the note at the top.
    Private Function SubVal(ByVal r As Double(), ByVal s As Integer, ByVal mass As Boolean) As Double
        Dim p As Integer = subPhase(s) - 1
        If p < 0 Or p >= phases.Count Then Return Undefined
        Dim c As Integer = comps.FindIndex(Function(n) String.Equals(n, subName(s), StringComparison.OrdinalIgnoreCase))
        If c >= 0 Then Return CompVal(r, p, c, mass)
        Return PhaseVal(r, p, mass)
    End Function

    Private Function Ratio(ByVal a As Double, ByVal b As Double) As Double
        If a = Undefined Or b = 0 Then Return Undefined
        Return a / b
    End Function

    Private Function FindComp(ByVal name As String) As Integer
        Dim c As Integer = comps.FindIndex(Function(n) String.Equals(n, name.Trim, StringComparison.OrdinalIgnoreCase))
        If c < 0 Then Throw New ApplicationException("no component " & name)
        Return c
    End Function

    ' Phases named by a macro argument: every phase of that name (miscibility-gap sets combined),
    ' or "name,k" for the k-th phase of that name, as GPHForm writes it.
    Private Function FindPhases(ByVal arg As String) As List(Of Integer)
        arg = arg.Trim
        Dim found As List(Of Integer) = AllPhases().FindAll(Function(p) String.Equals(phases(p), arg, StringComparison.OrdinalIgnoreCase))
        Dim comma As Integer = arg.LastIndexOf(","c)
        Dim k As Integer
        If found.Count = 0 AndAlso comma > 0 AndAlso Integer.TryParse(arg.Substring(comma + 1), k) Then
            found = FindPhases(arg.Substring(0, comma))
            If k >= 1 And k <= found.Count Then found = New List(Of Integer) From {found(k - 1)} Else found.Clear()
        End If
        If found.Count = 0 Then Throw New ApplicationException("no phase " & arg)
        Return found
    End Function

    ' Phase name for a legend, with ",k" when the name occurs more than once.
    Private Function PhaseLabel(ByVal p As Integer) As String
        Dim same As List(Of Integer) = AllPhases().FindAll(Function(q) phases(q) = phases(p))
        If same.Count = 1 Then Return phases(p)
        Return phases(p) & "," & (same.IndexOf(p) + 1).ToString
    End Function

    ' Substances (0-based) named by a macro argument: all, one number (1-based), or a phase.
    Private Function FindSubstances(ByVal arg As String) As List(Of Integer)
        Dim all As List(Of Integer) = Enumerable.Range(0, subName.Count).ToList()
        If arg Is Nothing Then Return all
        Dim n As Integer
        If Integer.TryParse(arg, n) Then
            If n < 1 Or n > subName.Count Then Throw New ApplicationException("no substance " & arg)
            Return New List(Of Integer) From {n - 1}
        End If
        Dim ps As List(Of Integer) = FindPhases(arg)
        Return all.FindAll(Function(s) ps.Contains(subPhase(s) - 1))
    End Function

    Private Function SubLabel(ByVal s As Integer) As String
        If subPhase(s) < 1 Or subPhase(s) > phases.Count Then Return subName(s)
        Return subName(s) & "(" & PhaseLabel(subPhase(s) - 1) & ")"
    End Function

#End Region

#Region "Abscissa and ordinate"

    ' Splits "N SUBSTANCE(5) FOCUS COMPONENT(C)" into the key "N SUBSTANCE", the argument "5"
    ' (Nothing without parentheses) and the focus text "C" (Nothing without it).
    Private Function SplitCommand(ByVal cmd As String, ByRef arg As String, ByRef focus As String) As String
        arg = Nothing : focus = Nothing
        Dim f As Integer = cmd.ToUpperInvariant.IndexOf(" FOCUS COMPONENT(")
        If f >= 0 Then
            focus = cmd.Substring(f + 17).TrimEnd(" "c, ")"c)
            cmd = cmd.Substring(0, f)
        End If
        Dim open As Integer = cmd.IndexOf("("c)
        If open >= 0 Then
            Dim close As Integer = cmd.LastIndexOf(")"c)
            If close < open Then close = cmd.Length
            arg = cmd.Substring(open + 1, close - open - 1).Trim
            cmd = cmd.Substring(0, open)
        End If
        Return String.Join(" ", cmd.Split(New Char() {" "c, vbTab(0)}, StringSplitOptions.RemoveEmptyEntries)).ToUpperInvariant
    End Function

    ' Abscissa value function and its annotation.
    Private Function Abscissa(ByRef annot As String) As Func(Of Double(), Double)
        Dim arg As String = Nothing, focus As String = Nothing
        Dim key As String = SplitCommand(absCmd, arg, focus)
        If key = "DEFAULT" AndAlso tempFixed Then
            annot = "Step"
            Return Function(r) r(0)
        ElseIf key = "DEFAULT" Or key = "TEMPERATURE SYSTEM" Then
            annot = "Temperature / " & tempName
            Return Function(r) (r(1) * tempScale + tempShift)
        ElseIf (key = "MASS COMPONENT" Or key = "N COMPONENT") AndAlso arg IsNot Nothing Then
            Dim c As Integer = FindComp(arg)
            Dim mass As Boolean = (key = "MASS COMPONENT")
            annot = If(mass, "Mass of " & comps(c) & " / kg", "Amount of " & comps(c) & " / mol")
            Return Function(r) CompIn(r, AllPhases(), c, mass)
        End If
        Unknown("ABSCISSA " & absCmd)
        Return Nothing
    End Function

    ' A series of the whole system has the name "", and no legend entry.
    Private Sub AddSeries(ByVal name As String, ByVal f As Func(Of Double(), Double))
        seriesNames.Add(name)
        seriesFuncs.Add(f)
    End Sub

    ' Fills the series lists from the ORDINATE command; returns the ordinate annotation.
    Private Function BuildOrdinate() As String
        Dim arg As String = Nothing, focus As String = Nothing
        Dim key As String = SplitCommand(ordCmd, arg, focus)
        Dim head As String = key.Split(" "c)(0)
        Dim mass As Boolean = (head = "MASS" Or head = "W" Or key.EndsWith("MASS_IN_PHASE"))
        Dim quantity As String = If(mass, "Mass / kg", "Amount / mol")
        seriesNames.Clear()
        seriesFuncs.Clear()
        Select Case key
            Case "MASS COMPONENT", "N COMPONENT"
                For c As Integer = 0 To comps.Count - 1
                    Dim cc As Integer = c
                    AddSeries(comps(c), Function(r) CompIn(r, AllPhases(), cc, mass))
                Next
                Return quantity
            Case "MASS PHASE", "N PHASE"
                If arg IsNot Nothing Then
                    Dim ps As List(Of Integer) = FindPhases(arg)
                    For c As Integer = 0 To comps.Count - 1
                        Dim cc As Integer = c
                        AddSeries(comps(c), Function(r) CompIn(r, ps, cc, mass))
                    Next
                    Return quantity.Replace(" /", " in " & arg & " /")
                End If
                Dim fc As Integer = If(focus Is Nothing, -1, FindComp(focus))
                For p As Integer = 0 To phases.Count - 1
                    Dim pp As Integer = p
                    If fc < 0 Then
                        AddSeries(PhaseLabel(p), Function(r) PhaseVal(r, pp, mass))
                    Else
                        AddSeries(PhaseLabel(p), Function(r) CompVal(r, pp, fc, mass))
                    End If
                Next
                If fc >= 0 Then Return quantity.Replace(" /", " of " & comps(fc) & " /")
                Return quantity
            Case "MASS SUBSTANCE", "N SUBSTANCE"
                For Each s As Integer In FindSubstances(arg)
                    Dim ss As Integer = s
                    AddSeries(SubLabel(s), Function(r) SubVal(r, ss, mass))
                Next
                Return quantity
            Case "MASS FRACTION_OF_PHASE", "N FRACTION_OF_PHASE"
                For p As Integer = 0 To phases.Count - 1
                    Dim pp As Integer = p
                    AddSeries(PhaseLabel(p), Function(r) Ratio(PhaseVal(r, pp, mass), AllPhases().Sum(Function(q) PhaseVal(r, q, mass))))
                Next
                Return If(mass, "Mass fraction of phase", "Amount fraction of phase")
            Case "COMPONENT_DIST MASS_IN_PHASE", "COMPONENT_DIST MOLES_IN_PHASE"
                Dim ps As List(Of Integer) = If(arg Is Nothing, AllPhases(), FindPhases(arg))
                For c As Integer = 0 To comps.Count - 1
                    Dim cc As Integer = c
                    AddSeries(comps(c), Function(r) Ratio(CompIn(r, ps, cc, mass), Enumerable.Range(0, comps.Count).Sum(Function(d) CompIn(r, ps, d, mass))))
                Next
                Return If(mass, "Mass fraction", "Amount fraction") & If(arg Is Nothing, "", " in " & arg)
            Case "W SUBSTANCE", "X SUBSTANCE"
                For Each s As Integer In FindSubstances(arg)
                    Dim ss As Integer = s
                    AddSeries(SubLabel(s), Function(r) If(subPhase(ss) < 1 Or subPhase(ss) > phases.Count, Undefined, Ratio(SubVal(r, ss, mass), PhaseVal(r, subPhase(ss) - 1, mass))))
                Next
                Return If(mass, "Mass fraction", "Amount fraction")
            Case "PARTIAL_PRESSURE SUBSTANCE"
                For Each s As Integer In FindSubstances(Nothing)
                    Dim ss As Integer = s
                    If subPhase(s) < 1 OrElse subPhase(s) > phases.Count OrElse phases(subPhase(s) - 1).ToUpperInvariant <> "GAS" Then Continue For
                    AddSeries(SubLabel(s), Function(r) Ratio(SubVal(r, ss, False) * r(2) * presScale, PhaseVal(r, subPhase(ss) - 1, False)))
                Next
                Return "Partial pressure / " & presName
            Case "COMPONENT_DIST COMPONENT"
                If arg Is Nothing Then Unknown("ORDINATE " & ordCmd)
                Dim c As Integer = FindComp(arg)
                For p As Integer = 0 To phases.Count - 1
                    Dim pp As Integer = p
                    AddSeries(PhaseLabel(p), Function(r) Ratio(CompVal(r, pp, c, False), CompIn(r, AllPhases(), c, False)))
                Next
                Return "Fraction of " & comps(c) & " in phase"
            Case "CHEMICAL_POTENTIAL COMPONENT", "COMPONENT_ACTIVITY COMPONENT"
                ' Each component present sits alone in a pure phase (the engine stand-in's model):
                ' its activity is 1 and its chemical potential is G per mole of the system.
                Dim activity As Boolean = key.StartsWith("COMPONENT_ACTIVITY")
                For c As Integer = 0 To comps.Count - 1
                    Dim cc As Integer = c
                    AddSeries(comps(c), Function(r) If(CompIn(r, AllPhases(), cc, False) <= 0, Undefined, If(activity, 1, Ratio(Thermal(r, 2), AllPhases().Sum(Function(p) PhaseVal(r, p, False))))))
                Next
                Return If(activity, "Activity", "Chemical potential / J/mol")
            Case "ENTHALPY SYSTEM", "ENTHALPY LINEAR", "ENTHALPY PHASE"
                AddSeries("", Function(r) Thermal(r, 0))
                Return "Enthalpy / J"
            Case "ENTROPY SYSTEM", "ENTROPY LINEAR", "ENTROPY PHASE"
                AddSeries("", Function(r) Thermal(r, 1))
                Return "Entropy / J/K"
            Case "GIBBS_ENERGY SYSTEM", "GIBBS_ENERGY LINEAR", "GIBBS_ENERGY PHASE"
                AddSeries("", Function(r) Thermal(r, 2))
                Return "Gibbs energy / J"
            Case "HEAT_CAPACITY SYSTEM"
                AddSeries("", Function(r) Thermal(r, 3))
                Return "Heat capacity / J/K"
            Case "TEMPERATURE SYSTEM"
                AddSeries("", Function(r) (r(1) * tempScale + tempShift))
                Return "Temperature / " & tempName
            Case "PRESSURE SYSTEM"
                AddSeries("", Function(r) r(2) * presScale)
                Return "Pressure / " & presName
        End Select
        Unknown("ORDINATE " & ordCmd)
        Return Nothing
    End Function

    ' Applies RECIPROCAL, then LOG (base 10); Undefined where that has no value.
    Private Function Scale(ByVal v As Double, ByVal recip As Boolean, ByVal lg As Boolean) As Double
        If v = Undefined Or Double.IsNaN(v) Or Double.IsInfinity(v) Then Return Undefined
        If recip Then
            If v = 0 Then Return Undefined
            v = 1 / v
        End If
        If lg Then
            If v <= 0 Then Return Undefined
            v = Math.Log10(v)
        End If
        Return v
    End Function

    Private Function ScaleName(ByVal annot As String, ByVal recip As Boolean, ByVal lg As Boolean) As String
        If recip Then annot = "1/(" & annot & ")"
        If lg Then annot = "log10(" & annot & ")"
        Return annot
    End Function

    ' Computes the plotted numbers: xs(i) and ys(j)(i), with their annotations.
    Private Sub Compute(ByRef xs As Double(), ByRef ys As List(Of Double()), ByRef xAnnot As String, ByRef yAnnot As String)
        If rows.Count = 0 Then Throw New ApplicationException("no PLOT FILE read")
        Dim fx As Func(Of Double(), Double) = Abscissa(xAnnot)
        yAnnot = ScaleName(BuildOrdinate(), ordRecip, ordLog)
        xAnnot = ScaleName(xAnnot, absRecip, absLog)
        xs = rows.Select(Function(r) Scale(fx(r), absRecip, absLog)).ToArray()
        ys = New List(Of Double())
        For Each f As Func(Of Double(), Double) In seriesFuncs
            Dim ff As Func(Of Double(), Double) = f
            ys.Add(rows.Select(Function(r) Scale(ff(r), ordRecip, ordLog)).ToArray())
        Next
    End Sub

    ' Plot range: the LIMITS (scaled like the data) or the range of the data, widened when it
    ' is too narrow for the axis (under 0.1 % of its value the axis switches to offset labels).
    Private Function Range(ByVal lim As Double(), ByVal recip As Boolean, ByVal lg As Boolean, ByVal values As IEnumerable(Of Double)) As Double()
        Dim lo, hi As Double
        If lim IsNot Nothing AndAlso Scale(lim(0), recip, lg) <> Undefined AndAlso Scale(lim(1), recip, lg) <> Undefined Then
            lo = Math.Min(Scale(lim(0), recip, lg), Scale(lim(1), recip, lg))
            hi = Math.Max(Scale(lim(0), recip, lg), Scale(lim(1), recip, lg))
        Else
            Dim ok As List(Of Double) = values.Where(Function(v) v <> Undefined).ToList()
            If ok.Count = 0 Then ok.Add(0)
            lo = ok.Min : hi = ok.Max
        End If
        If hi - lo < 0.01 * Math.Max(Math.Abs(lo), Math.Abs(hi)) Or hi = lo Then
            Dim mid As Double = (lo + hi) / 2
            Dim half As Double = If(mid = 0, 1, 0.05 * Math.Abs(mid))
            lo = mid - half : hi = mid + half
        End If
        Return New Double() {lo, hi}
    End Function

#End Region

#Region "Output"

    ' PLOT GO: axis, one line per series and a legend on the right, in the metafile format.
    Private Sub WritePlot(ByVal fileName As String)
        Dim xs As Double() = Nothing, ys As List(Of Double()) = Nothing
        Dim xAnnot As String = Nothing, yAnnot As String = Nothing
        Compute(xs, ys, xAnnot, yAnnot)
        Dim xr As Double() = Range(absLim, absRecip, absLog, xs)
        Dim yr As Double() = Range(ordLim, ordRecip, ordLog, ys.SelectMany(Function(a) a))
        Const px0 As Double = 0.13, px1 As Double = 1.0, py0 As Double = 0.1, py1 As Double = 0.935

        Using w As New StreamWriter(fileName, False, Text.Encoding.ASCII)
            w.WriteLine("PSPACE " & Fmt(px0) & " " & Fmt(px1) & " " & Fmt(py0) & " " & Fmt(py1))
            w.WriteLine("MAP " & Fmt(xr(0)) & " " & Fmt(xr(1)) & " " & Fmt(yr(0)) & " " & Fmt(yr(1)))
            If title <> "" Then w.WriteLine("TITLE " & Quoted(title))
            w.WriteLine("XANNOT " & Quoted(xAnnot))
            w.WriteLine("YANNOT " & Quoted(yAnnot))
            ' Positive tick counts round the axis out to neat limits; negative ones keep LIMITS.
            w.WriteLine("NXTIC " & If(absLim Is Nothing, "5", "-5"))
            w.WriteLine("NYTIC " & If(ordLim Is Nothing, "6", "-6"))
            w.WriteLine("HRDLIN 1")
            w.WriteLine("AXIS")
            For j As Integer = 0 To ys.Count - 1
                Dim style As String = (((j + 1) Mod 7) + 1).ToString
                Dim open As Boolean = False
                For i As Integer = 0 To xs.Length - 1
                    If xs(i) = Undefined Or ys(j)(i) = Undefined Then
                        If open Then w.WriteLine("LINE_END")
                        open = False
                    Else
                        If Not open Then w.WriteLine("LINE_START " & style)
                        open = True
                        w.WriteLine(Fmt(xs(i)) & " " & Fmt(ys(j)(i)))
                    End If
                Next
                If open Then w.WriteLine("LINE_END")
            Next

            ' Legend in the page margin right of the axis. The axis rounds its own range, so the
            ' legend goes back to page units: the whole page as both PSPACE and MAP.
            w.WriteLine("PSPACE 0 1.3 0 1")
            w.WriteLine("MAP 0 1.3 0 1")
            Dim dy As Double = Math.Min(0.05, 0.8 / Math.Max(1, ys.Count))
            For j As Integer = 0 To ys.Count - 1
                If seriesNames(j) = "" Then Continue For
                Dim y As Double = py1 - 0.02 - j * dy
                w.WriteLine("LINE_START " & (((j + 1) Mod 7) + 1).ToString)
                w.WriteLine(Fmt(1.02) & " " & Fmt(y))
                w.WriteLine(Fmt(1.07) & " " & Fmt(y))
                w.WriteLine("LINE_END")
                w.WriteLine("LABEL " & Quoted("|K" & seriesNames(j)) & " " & Fmt(1.09) & " " & Fmt(y) & " 0.4")
            Next
        End Using
    End Sub

    ' PLOT TAB SPREADSHEET: header line, then one row per point: abscissa, then each series.
    Private Sub WriteTable(ByVal fileName As String)
        Dim xs As Double() = Nothing, ys As List(Of Double()) = Nothing
        Dim xAnnot As String = Nothing, yAnnot As String = Nothing
        Compute(xs, ys, xAnnot, yAnnot)
        Using w As New StreamWriter(fileName, False, Text.Encoding.ASCII)
            w.WriteLine(Quoted(xAnnot) & String.Concat(seriesNames.Select(Function(n) "," & Quoted(If(n = "", yAnnot, n & ": " & yAnnot)))))
            For i As Integer = 0 To xs.Length - 1
                Dim line As String = Cell(xs(i))
                For Each y As Double() In ys
                    line &= "," & Cell(y(i))
                Next
                w.WriteLine(line)
            Next
        End Using
    End Sub

    Private Function Cell(ByVal v As Double) As String
        If v = Undefined Then Return ""
        Return Fmt(v)
    End Function

#End Region

End Module
