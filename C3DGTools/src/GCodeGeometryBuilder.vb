Imports System.Globalization
Imports System.Windows

''' <summary>
''' Walks a G-code program once per Build and keeps the result in this instance. Each Build clears
''' what the previous one produced, so one instance holds one program at a time.
''' </summary>
Public Class GCodeGeometryBuilder

    ''' <summary>
    ''' A 3D line segment with all G-code state attached.
    ''' </summary>
    Public Structure LineSegment3D
        Public P1 As Media.Media3D.Point3D
        Public P2 As Media.Media3D.Point3D
        Public IsRapid As Boolean
        ''' <summary>
        ''' Set from the end point's Z when a segment is created. After decimation a merged segment
        ''' keeps the ZDepth of its first piece, while P2 comes from its last.
        ''' </summary>
        Public ZDepth As Double
        Public ToolNumber As Integer
        ''' <summary>S-value (spindle speed or laser power) active during this move.</summary>
        Public SValue As Double
        ''' <summary>Operation index this segment belongs to.</summary>
        Public OpIndex As Integer
        ''' <summary>Feed rate active during this move.</summary>
        Public FeedRate As Double
    End Structure

    ' --- Private backing fields ---
    Private _RapidSegments As New List(Of LineSegment3D)
    Private _CutSegments As New List(Of LineSegment3D)
    Private _BoundsMin As Media.Media3D.Point3D
    Private _BoundsMax As Media.Media3D.Point3D
    ''' <summary>
    ''' Only cut segments move these; rapids never do. They stay at the sentinels until Build sets
    ''' them to 0 when no cut was made.
    ''' </summary>
    Private _MinZ As Double = Double.MaxValue
    Private _MaxZ As Double = Double.MinValue
    Private _LineCount As Integer
    ''' <summary>
    ''' Parallel to _CutSegments: entry k is the source line of cut segment k. Entries are added in
    ''' line order, so the list never decreases, and the binary search in GetPositionAtLine relies
    ''' on that. An arc adds one entry per piece, all with the same line.
    ''' </summary>
    Private _CutSegmentLineMap As New List(Of Integer)
    ''' <summary>
    ''' Parallel to _RapidSegments, with the same ordering rule as _CutSegmentLineMap.
    ''' </summary>
    Private _RapidSegmentLineMap As New List(Of Integer)
    Private _SourceLines As List(Of String)

    ' Multi-tool / S-value / job type data (populated during Build)
    Private _MinS As Double = Double.MaxValue
    ''' <summary>
    ''' Only positive S-values on cut segments count, so an S0 cut does not pull MinS down to zero.
    ''' </summary>
    Private _MaxS As Double = Double.MinValue
    ''' <summary>
    ''' Distinct tool numbers in the order first seen. The line-indexed history of changes is kept
    ''' separately in _ToolChangeMap.
    ''' </summary>
    Private _ToolNumbers As New List(Of Integer)
    ''' <summary>
    ''' Maps each line index where a tool change occurs (T command) to the tool number.
    ''' Key = line index, Value = tool number active after this line.
    ''' </summary>
    Private _ToolChangeMap As New List(Of KeyValuePair(Of Integer, Integer))
    ''' <summary>
    ''' Job type detected from header comments only (set during Build). Takes priority over heuristic.
    ''' </summary>
    Private _HeaderJobType As JobType = JobType.Unknown
    ''' <summary>Length of the straight pieces an arc is split into.</summary>
    Private _arcSegmentLength As Double = 1.0
    ''' <summary>Upper limit for the number of straight pieces a single arc is split into.</summary>
    Private Const MaxArcSteps As Integer = 100000

    ' --- Public properties ---
    Public ReadOnly Property RapidSegments As List(Of LineSegment3D)
        Get
            Return _RapidSegments
        End Get
    End Property

    ''' <summary>
    ''' CutSegments and CutSegmentLineMap must be replaced together and kept the same length,
    ''' because GetPositionAtLine uses a position found in one to index the other.
    ''' </summary>
    Public Property CutSegments As List(Of LineSegment3D)
        Get
            Return _CutSegments
        End Get
        Set(value As List(Of LineSegment3D))
            _CutSegments = value
        End Set
    End Property

    Public ReadOnly Property BoundsMin As Media.Media3D.Point3D
        Get
            Return _BoundsMin
        End Get
    End Property

    Public ReadOnly Property BoundsMax As Media.Media3D.Point3D
        Get
            Return _BoundsMax
        End Get
    End Property

    Public ReadOnly Property MinZ As Double
        Get
            Return _MinZ
        End Get
    End Property

    Public ReadOnly Property MaxZ As Double
        Get
            Return _MaxZ
        End Get
    End Property

    Public ReadOnly Property LineCount As Integer
        Get
            Return _LineCount
        End Get
    End Property

    ''' <summary>
    ''' Must stay index-aligned with CutSegments.
    ''' </summary>
    Public Property CutSegmentLineMap As List(Of Integer)
        Get
            Return _CutSegmentLineMap
        End Get
        Set(value As List(Of Integer))
            _CutSegmentLineMap = value
        End Set
    End Property

    Public ReadOnly Property RapidSegmentLineMap As List(Of Integer)
        Get
            Return _RapidSegmentLineMap
        End Get
    End Property
    Public ReadOnly Property SourceLines As List(Of String)
        Get
            Return _SourceLines
        End Get
    End Property

    Public ReadOnly Property MinS As Double
        Get
            Return _MinS
        End Get
    End Property

    Public ReadOnly Property MaxS As Double
        Get
            Return _MaxS
        End Get
    End Property

    Public ReadOnly Property ToolNumbers As List(Of Integer)
        Get
            Return _ToolNumbers
        End Get
    End Property

    Public ReadOnly Property ToolChangeMap As List(Of KeyValuePair(Of Integer, Integer))
        Get
            Return _ToolChangeMap
        End Get
    End Property

    Public ReadOnly Property IsLaserJob As Boolean
        Get
            ' Rules in order: more than one tool means not laser. No positive S on any cut means
            ' not laser. Otherwise, varying S or a cut Z range under 1.0 counts as laser. Example:
            ' one tool, S1000 throughout, cuts from Z-3 to Z0 gives a range of 3 with equal MinS
            ' and MaxS, so False.
            If _ToolNumbers.Count > 1 Then Return False
            If _MaxS <= 0 Then Return False
            Return (_MinS <> _MaxS) OrElse (_MaxZ - _MinZ < 1.0)
        End Get
    End Property

    Public ReadOnly Property HeaderJobType As JobType
        Get
            Return _HeaderJobType
        End Get
    End Property

    Public ReadOnly Property DetectedJobType As JobType
        Get
            ' A header keyword always wins. Without one, the laser rules come before the Z-range
            ' test. With one tool, constant positive S and a Z range of exactly 1.0, both tests
            ' fail and the result is Unknown.
            If _HeaderJobType <> JobType.Unknown Then Return _HeaderJobType
            If IsLaserJob Then Return JobType.Laser
            If (_MaxZ - _MinZ) > 1.0 Then Return JobType.Router
            Return JobType.Unknown
        End Get
    End Property

    ' =================================================================
    ' MAIN BUILD LOGIC
    ' =================================================================
    ''' <summary>
    ''' Builds full 3D CAD-like geometry from G-code lines.
    ''' Walks the toolpath like a cursor, tracking modal state
    ''' (absolute/relative, motion mode, current XYZ) and generating
    ''' 3D line segments for every cutting and rapid move.
    ''' </summary>
    ''' <param name="gcodeLines">List of G-code lines (0-indexed).</param>
    ''' <param name="arcSegmentLength">Length of the straight pieces arcs are split into.</param>
    Public Sub Build(gcodeLines As List(Of String), Optional arcSegmentLength As Double = 1.0)
        ' No lower limit is enforced here; a zero or negative length is absorbed by the step
        ' clamps in BuildArcSegments.
        _arcSegmentLength = arcSegmentLength
        ' Stores the caller's list itself, so later changes to that list show through SourceLines.
        _SourceLines = gcodeLines

        ' Reset state
        _RapidSegments.Clear()
        _CutSegments.Clear()
        _CutSegmentLineMap.Clear()
        _RapidSegmentLineMap.Clear()
        _MinZ = Double.MaxValue
        _MaxZ = Double.MinValue
        _MinS = Double.MaxValue
        _MaxS = Double.MinValue
        _ToolNumbers.Clear()
        _ToolChangeMap.Clear()
        _HeaderJobType = JobType.Unknown

        ' ── Header comment type detection (first 50 lines) ──────────────
        Dim headerScanLimit As Integer = Math.Min(50, gcodeLines.Count)
        For hi As Integer = 0 To headerScanLimit - 1
            Dim hLine As String = gcodeLines(hi)
            If String.IsNullOrWhiteSpace(hLine) Then Continue For
            Dim hTrim As String = hLine.Trim()
            ' Only inspect comment lines: (...), ; comment, % marker
            If hTrim.StartsWith("(") OrElse hTrim.StartsWith(";") OrElse hTrim.StartsWith("%") Then
                Dim hUpper As String = hTrim.ToUpperInvariant()
                If System.Text.RegularExpressions.Regex.IsMatch(hUpper, "(?<![A-Z])PEN(?![A-Z])") OrElse hUpper.Contains("KNIFE") OrElse hUpper.Contains("DRAG KNIFE") Then
                    _HeaderJobType = JobType.PenKnife : Exit For
                ElseIf hUpper.Contains("PLASMA") OrElse hUpper.Contains("THC") Then
                    _HeaderJobType = JobType.Plasma : Exit For
                ElseIf hUpper.Contains("LASER") OrElse hUpper.Contains("LIGHTBURN") OrElse hUpper.Contains("GRBLLASER") Then
                    _HeaderJobType = JobType.Laser : Exit For
                ElseIf hUpper.Contains("ROUTER") OrElse hUpper.Contains("SPINDLE") OrElse hUpper.Contains("ENDMILL") OrElse hUpper.Contains("END MILL") Then
                    _HeaderJobType = JobType.Router : Exit For
                End If
            End If
        Next

        ' Current position (start of the next segment)
        Dim currentX As Double = 0.0
        Dim currentY As Double = 0.0
        Dim currentZ As Double = 0.0

        ' Position after the line being processed
        Dim newX As Double = 0.0
        Dim newY As Double = 0.0
        Dim newZ As Double = 0.0

        ' Modal state (what the CNC is currently doing)
        Dim absoluteMode As Boolean = True       ' G90 absolute, G91 relative
        ' Motion mode is modal: a line carrying only coordinates repeats the last G0 to G3.
        Dim currentMotionMode As String = ""     ' Active G0/G1/G2/G3, empty until the first motion code

        ' Modal state for machining context
        Dim currentTool As Integer = 0
        Dim currentS As Double = 0   ' Spindle speed / laser power
        Dim currentF As Double = 0   ' Feed rate
        Dim opIndex As Integer = 0   ' Current operation index

        ' Bounds accumulators
        Dim boundsMinXAcc As Double = Double.MaxValue
        Dim boundsMinYAcc As Double = Double.MaxValue
        Dim boundsMinZAcc As Double = Double.MaxValue
        Dim boundsMaxXAcc As Double = Double.MinValue
        Dim boundsMaxYAcc As Double = Double.MinValue
        Dim boundsMaxZAcc As Double = Double.MinValue

        _LineCount = gcodeLines.Count

        For lineIdx As Integer = 0 To gcodeLines.Count - 1
            Dim rawLine As String = gcodeLines(lineIdx).Trim().ToUpperInvariant()
            If String.IsNullOrWhiteSpace(rawLine) Then Continue For

            ' Comment lines (parentheses, semicolons, % markers) start a new
            ' operation once cutting has begun.
            If rawLine.StartsWith("(") OrElse rawLine.StartsWith(";") OrElse rawLine.StartsWith("%") Then
                ' Comments before the first cut leave everything in operation 0. After that, every
                ' comment line starts a new index, including consecutive ones, so some indices may
                ' have no segments.
                If _CutSegments.Count > 0 Then opIndex += 1
                Continue For
            End If

            Dim tokens As String() = SplitTokens(rawLine)
            If tokens.Length = 0 Then Continue For

            ' I, J and R are not modal and reset on every line, so an arc line without them falls
            ' back to a straight segment.
            Dim motionCode As String = "" ' The G-code on THIS line (if any)
            Dim iOffset As Double = 0.0
            Dim jOffset As Double = 0.0
            Dim rVal As Double = Double.NaN
            Dim haveI As Boolean = False
            Dim haveJ As Boolean = False
            Dim haveR As Boolean = False

            ' Axes that don't appear on the line keep the current position
            newX = currentX
            newY = currentY
            newZ = currentZ

            For Each token As String In tokens
                If token.StartsWith("G") AndAlso token.Length >= 2 Then
                    Dim gNum As String = token.Substring(1)
                    Dim gCode As Integer = -1
                    ' NumberStyles.None accepts digits only, so "G01" reads as 1, while words such
                    ' as "G90.1" or "G-1" are skipped. Codes other than 0 to 3, 90 and 91 are
                    ' parsed and ignored.
                    If Not Integer.TryParse(gNum, NumberStyles.None, CultureInfo.InvariantCulture, gCode) Then Continue For

                    ' Words are applied left to right, so a G90 or G91 affects only the axis words
                    ' after it on the same line.
                    Select Case gCode
                        Case 0
                            motionCode = "G0"
                        Case 1
                            motionCode = "G1"
                        Case 2
                            motionCode = "G2"
                        Case 3
                            motionCode = "G3"
                        Case 90
                            absoluteMode = True
                        Case 91
                            absoluteMode = False
                    End Select

                ElseIf token.StartsWith("X") AndAlso token.Length > 1 Then
                    Dim xVal As Double
                    If Double.TryParse(token.Substring(1), NumberStyles.Any, CultureInfo.InvariantCulture, xVal) Then
                        If absoluteMode Then
                            newX = xVal
                        Else
                            newX += xVal
                        End If
                    End If

                ElseIf token.StartsWith("Y") AndAlso token.Length > 1 Then
                    Dim yVal As Double
                    If Double.TryParse(token.Substring(1), NumberStyles.Any, CultureInfo.InvariantCulture, yVal) Then
                        If absoluteMode Then
                            newY = yVal
                        Else
                            newY += yVal
                        End If
                    End If

                ElseIf token.StartsWith("Z") AndAlso token.Length > 1 Then
                    Dim zVal As Double
                    If Double.TryParse(token.Substring(1), NumberStyles.Any, CultureInfo.InvariantCulture, zVal) Then
                        If absoluteMode Then
                            newZ = zVal
                        Else
                            newZ += zVal
                        End If
                    End If

                ElseIf token.StartsWith("I") AndAlso token.Length > 1 Then
                    Dim iVal As Double
                    If Double.TryParse(token.Substring(1), NumberStyles.Any, CultureInfo.InvariantCulture, iVal) Then
                        iOffset = iVal
                        haveI = True
                    End If

                ElseIf token.StartsWith("J") AndAlso token.Length > 1 Then
                    Dim jVal As Double
                    If Double.TryParse(token.Substring(1), NumberStyles.Any, CultureInfo.InvariantCulture, jVal) Then
                        jOffset = jVal
                        haveJ = True
                    End If

                ElseIf token.StartsWith("R") AndAlso token.Length > 1 Then
                    Dim rv As Double
                    If Double.TryParse(token.Substring(1), NumberStyles.Any, CultureInfo.InvariantCulture, rv) Then
                        rVal = rv
                        haveR = True
                    End If

                ElseIf token.StartsWith("T") AndAlso token.Length > 1 Then
                    Dim t As Integer
                    ' Every parsed T word records an entry, even when the tool is unchanged. The
                    ' map can therefore hold repeated tools and, with several T words on one line,
                    ' repeated keys.
                    If Integer.TryParse(token.Substring(1), NumberStyles.None, CultureInfo.InvariantCulture, t) Then
                        currentTool = t
                        If Not _ToolNumbers.Contains(t) Then _ToolNumbers.Add(t)
                        _ToolChangeMap.Add(New KeyValuePair(Of Integer, Integer)(lineIdx, t))
                    End If

                ElseIf token.StartsWith("S") AndAlso token.Length > 1 Then
                    Dim sv As Double
                    If Double.TryParse(token.Substring(1), NumberStyles.Any, CultureInfo.InvariantCulture, sv) Then
                        currentS = sv
                    End If

                ElseIf token.StartsWith("F") AndAlso token.Length > 1 Then
                    Dim fv As Double
                    If Double.TryParse(token.Substring(1), NumberStyles.Any, CultureInfo.InvariantCulture, fv) Then
                        currentF = fv
                    End If
                End If
            Next

            ' Update modal motion mode if a new motion code was found
            If motionCode <> "" Then currentMotionMode = motionCode

            ' Until the first motion code, coordinates only move the cursor: no segment is drawn
            ' and the bounds are not updated. This keeps a leading positioning line from being
            ' drawn from the origin.
            If currentMotionMode = "" Then
                ' No motion mode active yet: take over the position without
                ' drawing a segment or extending the bounds
                currentX = newX
                currentY = newY
                currentZ = newZ
            Else
                ' There IS an active motion mode.  Determine if the tool
                ' position (X/Y/Z) changed, which would cause an actual move.
                Dim positionChanged As Boolean = (newX <> currentX OrElse newY <> currentY OrElse newZ <> currentZ)

                Select Case currentMotionMode
                    Case "G0" ' Rapid move (travel) — only draw if position changed to skip duplicate rapids
                        If positionChanged Then
                            AddSegment(New Media.Media3D.Point3D(currentX, currentY, currentZ), New Media.Media3D.Point3D(newX, newY, newZ), True, newZ, lineIdx, currentTool, currentS, currentF, opIndex)
                        End If

                    Case "G1" ' Linear feed move — only draw if position changed
                        If positionChanged Then
                            AddSegment(New Media.Media3D.Point3D(currentX, currentY, currentZ), New Media.Media3D.Point3D(newX, newY, newZ), False, newZ, lineIdx, currentTool, currentS, currentF, opIndex)
                        End If

                    Case "G2", "G3" ' Arc move
                        ' Arcs are built even when the end equals the start, since that is how a
                        ' full circle is written.
                        Dim arcFirstIdx As Integer = _CutSegments.Count
                        BuildArcSegments(currentX, currentY, currentZ, newX, newY, newZ, iOffset, jOffset, rVal, haveI, haveJ, haveR, currentMotionMode = "G2", lineIdx, currentTool, currentS, currentF, opIndex)
                        For k As Integer = arcFirstIdx To _CutSegments.Count - 1
                            UpdateBounds(_CutSegments(k).P2.X, _CutSegments(k).P2.Y, _CutSegments(k).P2.Z, boundsMinXAcc, boundsMinYAcc, boundsMinZAcc, boundsMaxXAcc, boundsMaxYAcc, boundsMaxZAcc)
                        Next
                End Select

                ' Update bounds
                UpdateBounds(newX, newY, newZ, boundsMinXAcc, boundsMinYAcc, boundsMinZAcc, boundsMaxXAcc, boundsMaxYAcc, boundsMaxZAcc)

                ' Next line's start is this line's end
                currentX = newX
                currentY = newY
                currentZ = newZ
            End If
        Next

        ' Finalize bounds
        If boundsMinXAcc = Double.MaxValue Then
            ' No movement found — set defaults
            _BoundsMin = New Media.Media3D.Point3D(0, 0, 0)
            ' Together with the origin minimum, this gives a 100 x 100 x 10 box when no motion
            ' mode ever became active.
            _BoundsMax = New Media.Media3D.Point3D(100, 100, 10)
        Else
            _BoundsMin = New Media.Media3D.Point3D(boundsMinXAcc, boundsMinYAcc, boundsMinZAcc)
            _BoundsMax = New Media.Media3D.Point3D(boundsMaxXAcc, boundsMaxYAcc, boundsMaxZAcc)
        End If

        ' Finalize Z depth range
        If _MinZ = Double.MaxValue Then _MinZ = 0.0
        ' Both Z limits become 0 when no cut segment exists, which makes GetDepthColor return its
        ' single colour.
        If _MaxZ = Double.MinValue Then _MaxZ = 0.0

        ' Finalize S-value / power range
        If _MinS = Double.MaxValue Then _MinS = 0.0
        ' With no positive S on any cut, both are 0. GetSColor and GetEngraveColor then return
        ' their fixed colours, and IsLaserJob is False.
        If _MaxS = Double.MinValue Then _MaxS = 0.0

        ' Default tool entries if no T commands were found
        If _ToolNumbers.Count = 0 Then
            ' Tool 0 stands in only when some move was drawn; an empty program leaves ToolNumbers
            ' empty.
            If _CutSegments.Count > 0 OrElse _RapidSegments.Count > 0 Then
                _ToolNumbers.Add(0)
            End If
        End If
        ' After this, ToolChangeMap always has at least one entry, so the empty check in
        ' GetToolAtLine only matters before Build.
        If _ToolChangeMap.Count = 0 Then
            _ToolChangeMap.Add(New KeyValuePair(Of Integer, Integer)(0, If(_ToolNumbers.Count > 0, _ToolNumbers(0), 0)))
        End If

        ' Large-file optimization: if there are more than 100,000 cut segments,
        ' merge nearly collinear adjacent segments that share the same
        ' tool/S/operation values to reduce the total segment count for
        ' proximity searches and scrubbing.
        If _CutSegments.Count > 100000 Then
            ' Runs last because it replaces both _CutSegments and _CutSegmentLineMap.
            DecimateCutSegments()
        End If
    End Sub

    ''' <summary>
    ''' Decimates over-dense cut segments by merging consecutive, connected,
    ''' nearly collinear segments that share the same tool, S-value and operation.
    ''' Merged segments are limited to 50 units in length; very short segments are dropped.
    ''' This is used for very large G-code files where the segment count
    ''' exceeds 100,000, keeping proximity searches and scrubbing performant.
    ''' </summary>
    Private Sub DecimateCutSegments()
        Dim seg = _CutSegments
        Dim map = _CutSegmentLineMap
        ' The half-size capacity is only a guess; the lists grow if few pieces merge.
        Dim newSegs As New List(Of LineSegment3D)(seg.Count \ 2)
        Dim newMap As New List(Of Integer)(seg.Count \ 2)

        Dim i As Integer = 0
        While i < seg.Count
            Dim cur = seg(i)
            Dim curMapLine = map(i)

            ' Compute direction of the current segment
            Dim dx As Double = cur.P2.X - cur.P1.X
            Dim dy As Double = cur.P2.Y - cur.P1.Y
            Dim dz As Double = cur.P2.Z - cur.P1.Z
            Dim lenSq As Double = dx * dx + dy * dy + dz * dz
            ' A starting segment shorter than 0.01 (squared length under 0.0001) is dropped
            ' together with its map entry.
            If lenSq < 0.0001 Then
                i += 1
                Continue While
            End If
            Dim accumP2 As Media.Media3D.Point3D = cur.P2
            Dim curOx As Double = dx, curOy As Double = dy, curOz As Double = dz
            Dim firstLen As Double = Math.Sqrt(lenSq)
            ' After the division, curOx, curOy and curOz form the unit direction of the first
            ' piece. Every later piece is compared with this fixed direction, so gradual curvature
            ' cannot build up past the limit.
            curOx /= firstLen : curOy /= firstLen : curOz /= firstLen
            Dim curLen As Double = firstLen

            Dim j As Integer = i + 1
            While j < seg.Count
                Dim nxt = seg(j)
                ' Must share the same tool, S-value, and operation
                If nxt.ToolNumber <> cur.ToolNumber OrElse nxt.SValue <> cur.SValue OrElse nxt.OpIndex <> cur.OpIndex Then Exit While
                ' Must be connected (P1 of next == P2 of accumulated)
                If Math.Abs(nxt.P1.X - accumP2.X) > 0.001 OrElse
                   Math.Abs(nxt.P1.Y - accumP2.Y) > 0.001 OrElse
                   Math.Abs(nxt.P1.Z - accumP2.Z) > 0.001 Then Exit While

                ' Check collinearity via direction cosine
                Dim ndx As Double = nxt.P2.X - nxt.P1.X
                Dim ndy As Double = nxt.P2.Y - nxt.P1.Y
                Dim ndz As Double = nxt.P2.Z - nxt.P1.Z
                Dim nlen As Double = Math.Sqrt(ndx * ndx + ndy * ndy + ndz * ndz)
                ' A next piece shorter than 0.0001 is passed over without moving accumP2, so it
                ' disappears from the output.
                If nlen < 0.0001 Then
                    ' Skip degenerate segments
                    j += 1
                    Continue While
                End If
                Dim dot As Double = (curOx * ndx + curOy * ndy + curOz * ndz) / nlen
                ' dot is the cosine of the angle between the pieces; 0.9998 allows about 1.1
                ' degrees.
                If dot < 0.9998 Then Exit While ' not collinear enough

                ' Check total length after merge is still under 50
                Dim newLen As Double = curLen + nlen
                ' Example: fifty collinear 1.0-unit pieces merge into one segment, and the
                ' fifty-first starts a new one.
                If newLen > 50.0 Then Exit While

                ' Merge
                accumP2 = nxt.P2
                curLen = newLen
                j += 1
            End While

            Dim merged As New LineSegment3D
            merged.P1 = cur.P1
            merged.P2 = accumP2
            merged.IsRapid = False
            merged.ZDepth = cur.ZDepth
            merged.ToolNumber = cur.ToolNumber
            merged.SValue = cur.SValue
            merged.OpIndex = cur.OpIndex
            merged.FeedRate = cur.FeedRate
            newSegs.Add(merged)
            ' The merged segment keeps the source line of its first piece, so the map stays in
            ' line order. Lines inside a merged run report the run's end point in
            ' GetPositionAtLine.
            newMap.Add(curMapLine)

            ' j is always past i here, so the outer loop advances.
            i = j
        End While

        ' The lists are replaced rather than edited. References obtained earlier through
        ' CutSegments or CutSegmentLineMap still hold the undecimated data.
        _CutSegments = newSegs
        _CutSegmentLineMap = newMap
    End Sub

    ''' <summary>
    ''' Creates a LineSegment3D and adds it to the appropriate list.
    ''' ZDepth is set from the Z value of the END point for cutting moves.
    ''' </summary>
    Private Sub AddSegment(p1 As Media.Media3D.Point3D, p2 As Media.Media3D.Point3D, isRapid As Boolean, zDepth As Double, lineIdx As Integer, toolNum As Integer, sVal As Double, fVal As Double, Optional opIndex As Integer = 0)
        Dim seg As New LineSegment3D
        seg.P1 = p1
        seg.P2 = p2
        seg.IsRapid = isRapid
        seg.ZDepth = zDepth
        seg.ToolNumber = toolNum
        seg.SValue = sVal
        seg.OpIndex = opIndex
        seg.FeedRate = fVal
        If isRapid Then
            _RapidSegments.Add(seg)
            _RapidSegmentLineMap.Add(lineIdx)
        Else
            _CutSegments.Add(seg)
            _CutSegmentLineMap.Add(lineIdx)
            ' Track Z depth range
            If zDepth < _MinZ Then _MinZ = zDepth
            If zDepth > _MaxZ Then _MaxZ = zDepth
            ' Track S-value range (for laser power / router spindle)
            If sVal > 0 Then
                If sVal < _MinS Then _MinS = sVal
                If sVal > _MaxS Then _MaxS = sVal
            End If
        End If
    End Sub

    ''' <summary>
    ''' Generates discretized 3D polyline segments for G2 (CW) or G3 (CCW) arc moves.
    ''' Arc segments are UNIFORMLY SPACED along the arc's circumferential path,
    ''' determined by the configured arc segment length (default 1.0).
    ''' Both XY and Z coordinates are interpolated along the helical arc path.
    ''' </summary>
    Private Sub BuildArcSegments(startX As Double, startY As Double, startZ As Double, endX As Double, endY As Double, endZ As Double, iOff As Double, jOff As Double, rVal As Double, haveI As Boolean, haveJ As Boolean, haveR As Boolean, isCW As Boolean, lineIdx As Integer, toolNum As Integer, sVal As Double, fVal As Double, Optional opIndex As Integer = 0)
        ' Determine the center of the arc
        Dim centerX As Double
        Dim centerY As Double
        Dim radius As Double

        Dim valid As Boolean = True

        ' Case 1: I and J given — center is relative to start (IJ mode)
        If haveI OrElse haveJ Then
            centerX = startX + iOff
            centerY = startY + jOff
            radius = Math.Sqrt(iOff * iOff + jOff * jOff)
        ElseIf haveR Then
            ' Case 2: R (radius) given — compute center
            Dim dx As Double = endX - startX
            Dim dy As Double = endY - startY
            Dim chordLen As Double = Math.Sqrt(dx * dx + dy * dy)
            ' A zero chord (start equals end in XY) cannot define a centre from R. Such a full
            ' circle falls back to a straight line, which is drawn only if Z changes.
            If chordLen <= 0 Then valid = False
            Dim absR As Double = Math.Abs(rVal)
            ' An R below half the chord has no circle. The 1e-6 slack, with Math.Max below, stops
            ' rounding from rejecting an R of exactly half the chord.
            If valid AndAlso absR < chordLen / 2.0 - 0.000001 Then
                valid = False
            End If
            If valid Then
                ' Center lies on perpendicular bisector of chord
                Dim midX As Double = (startX + endX) / 2.0
                Dim midY As Double = (startY + endY) / 2.0
                ' Distance from chord midpoint to center
                Dim h As Double = Math.Sqrt(Math.Max(0, absR * absR - (chordLen * chordLen) / 4.0))
                ' Unit perpendicular vector
                Dim perpX As Double = -(dy) / chordLen
                Dim perpY As Double = dx / chordLen
                ' For G2 (CW) the center is on the right side; for G3 (CCW) on the left side
                If isCW Then
                    ' The sign of R is ignored, so the centre always falls on the side that makes
                    ' the arc 180 degrees or less.
                    h = -h
                End If
                centerX = midX + perpX * h
                centerY = midY + perpY * h
                radius = absR
            Else
                centerX = 0.0 : centerY = 0.0 : radius = 0.0
            End If
        Else
            valid = False
            centerX = 0.0 : centerY = 0.0 : radius = 0.0
        End If

        ' Also covers lines with no I, J or R at all.
        If Not valid OrElse Double.IsNaN(radius) OrElse Double.IsInfinity(radius) OrElse radius <= 0.000001 Then
            ' Fallback: draw a straight line if arc can't be computed
            If startX <> endX OrElse startY <> endY OrElse startZ <> endZ Then
                AddSegment(New Media.Media3D.Point3D(startX, startY, startZ), New Media.Media3D.Point3D(endX, endY, endZ), False, endZ, lineIdx, toolNum, sVal, fVal, opIndex)
            End If
            Return
        End If

        ' Calculate start and end angles
        Dim startAngle As Double = Math.Atan2(startY - centerY, startX - centerX)
        ' Atan2 returns angles in -pi..pi, so the raw difference can run the wrong way; it is
        ' corrected below.
        Dim endAngle As Double = Math.Atan2(endY - centerY, endX - centerX)

        ' Calculate sweep angle in the correct direction
        Dim sweep As Double = endAngle - startAngle

        ' Detect full circle: start and end points coincide (within tolerance)
        ' In this case, sweep must be a full ±360° regardless of computed atan2 difference
        Dim isFullCircle As Boolean = (Math.Abs(startX - endX) < 0.0001 AndAlso
                                       Math.Abs(startY - endY) < 0.0001 AndAlso
                                       (haveI OrElse haveJ OrElse haveR))
        If isFullCircle Then
            ' Full circle in the specified direction
            sweep = If(isCW, -2.0 * Math.PI, 2.0 * Math.PI)
        Else
            ' Normalize sweep to match direction (G2=CW=negative, G3=CCW=positive)
            If isCW AndAlso sweep >= 0 Then
                sweep -= 2.0 * Math.PI ' CW should be negative sweep
            ElseIf Not isCW AndAlso sweep <= 0 Then
                sweep += 2.0 * Math.PI ' CCW should be positive sweep
            End If
        End If

        ' Determine arc length using the configured segment length
        Dim sweepAbs As Double = Math.Abs(sweep * radius)

        ' At least 4 steps so tiny arcs don't vanish completely; very large arcs
        ' are split into no more than MaxArcSteps pieces
        Dim stepsD As Double = Math.Ceiling(sweepAbs / _arcSegmentLength)
        If Double.IsNaN(stepsD) OrElse stepsD > MaxArcSteps Then stepsD = MaxArcSteps
        Dim numSteps As Integer = Math.Max(4, CInt(stepsD))

        ' Each step starts where the previous one ended
        Dim previousPoint As New Media.Media3D.Point3D(startX, startY, startZ)

        For i As Integer = 1 To numSteps
            ' t reaches exactly 1 on the last step, so the last point sits at the end angle and
            ' endZ. It matches the programmed XY end only if that end lies on the start radius;
            ' the next line still starts from the programmed end.
            Dim t As Double = CDbl(i) / CDbl(numSteps)
            Dim currentAngle As Double = startAngle + sweep * t

            ' Calculate point on the circle
            Dim px As Double = centerX + radius * Math.Cos(currentAngle)
            Dim py As Double = centerY + radius * Math.Sin(currentAngle)

            ' Interpolate Z linearly across the sweep depth
            Dim pz As Double = startZ + (endZ - startZ) * t

            Dim currentPoint As New Media.Media3D.Point3D(px, py, pz)
            ' Every piece becomes its own cut segment with the same lineIdx and feeds the Z and S
            ' ranges.
            AddSegment(previousPoint, currentPoint, False, pz, lineIdx, toolNum, sVal, fVal, opIndex)
            previousPoint = currentPoint
        Next
    End Sub

    ''' <summary>
    ''' Updates the bounds accumulators with a new point.
    ''' </summary>
    Private Sub UpdateBounds(x As Double, y As Double, z As Double, ByRef minX As Double, ByRef minY As Double, ByRef minZ As Double, ByRef maxX As Double, ByRef maxY As Double, ByRef maxZ As Double)
        If x < minX Then minX = x
        If y < minY Then minY = y
        If z < minZ Then minZ = z
        If x > maxX Then maxX = x
        If y > maxY Then maxY = y
        If z > maxZ Then maxZ = z
    End Sub

    ''' <summary>
    ''' Returns a color gradient based on Z depth.
    ''' Must be called after Build() so MinZ/MaxZ are populated.
    ''' Deepest cut → blue/cyan, shallowest → green/yellow/red.
    ''' </summary>
    Public Function GetDepthColor(z As Double) As Media.Color
        ' A flat or empty Z range returns one colour, which also avoids dividing by zero.
        If _MaxZ <= _MinZ Then Return Media.Colors.LimeGreen
        Dim norm As Double = (z - _MinZ) / (_MaxZ - _MinZ)
        ' The clamp keeps every channel inside 0..255. CByte throws OverflowException outside the
        ' Byte range, which z values beyond the built range would otherwise cause.
        norm = Math.Max(0, Math.Min(1, norm))

        ' Gradient: deepest = blue (norm=0) → cyan → green → yellow → shallow = red (norm=1)
        If norm < 0.25 Then
            ' Example: norm 0.125 gives t 0.5 and about (0, 128, 255), halfway from blue to cyan.
            Dim t As Double = norm / 0.25
            Return Media.Color.FromRgb(0, CByte(t * 255), 255)
        ElseIf norm < 0.5 Then
            Dim t As Double = (norm - 0.25) / 0.25
            Return Media.Color.FromRgb(0, 255, CByte(255 * (1 - t)))
        ElseIf norm < 0.75 Then
            Dim t As Double = (norm - 0.5) / 0.25
            Return Media.Color.FromRgb(CByte(255 * t), 255, 0)
        Else
            Dim t As Double = (norm - 0.75) / 0.25
            Return Media.Color.FromRgb(255, CByte(255 * (1 - t)), 0)
        End If
    End Function

    ''' <summary>
    ''' Returns a color gradient based on S-value (laser power or spindle speed).
    ''' Low S → pale yellow, middle → deep orange, high S → dark red.
    ''' Must be called after Build() so MinS/MaxS are populated.
    ''' </summary>
    Public Function GetSColor(s As Double) As Media.Color
        ' The limits are equal when every positive S-value is the same or there are none.
        If _MaxS <= _MinS Then Return Media.Color.FromRgb(220, 80, 40) ' default power/raster orange
        Dim norm As Double = (s - _MinS) / (_MaxS - _MinS)
        norm = Math.Max(0, Math.Min(1, norm))

        If norm < 0.5 Then
            ' Blend from pale yellow (255, 255, 180)
            ' to deep orange #ff8c00 (255, 140, 0)
            Dim v As Double = norm / 0.5
            ' Example: norm 0.25 gives v 0.5 and about (255, 198, 90).
            Return Media.Color.FromRgb(255, CByte(255 - v * 115), CByte(180 - v * 180))
        Else
            ' Blend from deep orange #ff8c00 (255, 140, 0)
            ' to dark red (180, 0, 0)
            Dim v As Double = (norm - 0.5) / 0.5
            Return Media.Color.FromRgb(CByte(255 - v * 75), CByte(140 - v * 140), 0)
        End If
    End Function

    ''' <summary>
    ''' Returns a color gradient based on S-value for laser engraving (rasters).
    ''' Low power gives a light tan, high power a dark charred brown.
    ''' </summary>
    Public Function GetEngraveColor(s As Double) As Media.Color
        ' Single colour when there is no S spread; it equals the high-power end of the gradient
        ' below.
        If _MaxS <= _MinS Then Return Media.Color.FromRgb(45, 25, 15) ' fallback dark smoky burn
        Dim norm As Double = (s - _MinS) / (_MaxS - _MinS)
        norm = Math.Max(0, Math.Min(1, norm))

        ' Smooth burn gradient:
        ' low  S-value = light tan (200, 170, 130)
        ' high S-value = dark charred brown (45, 25, 15)
        Dim r As Byte = CByte(Math.Round(200.0 + (45.0 - 200.0) * norm))
        Dim g As Byte = CByte(Math.Round(170.0 + (25.0 - 170.0) * norm))
        Dim b As Byte = CByte(Math.Round(130.0 + (15.0 - 130.0) * norm))

        Return Media.Color.FromRgb(r, g, b)
    End Function

    ''' <summary>
    ''' Splits a G-code line into discrete word tokens.
    ''' Inline comments are removed, and words written without spaces
    ''' are separated, e.g. "G1X10Y5" → "G1", "X10", "Y5".
    ''' </summary>
    Private Shared Function SplitTokens(line As String) As String()
        ' Strip inline comments (semicolons starting a comment and parentheses)
        Dim commentIdx As Integer = line.IndexOf(";"c)
        If commentIdx >= 0 Then line = line.Substring(0, commentIdx)
        Dim parenIdx As Integer = line.IndexOf("("c)
        If parenIdx >= 0 Then line = line.Substring(0, parenIdx)
        line = line.Trim()
        If String.IsNullOrEmpty(line) Then Return Array.Empty(Of String)()

        Dim sb As New System.Text.StringBuilder(line.Length + 20)
        For i As Integer = 0 To line.Length - 1
            Dim c As Char = line(i)
            ' Insert a space before any letter that directly follows a non-whitespace character
            If i > 0 AndAlso Char.IsLetter(c) AndAlso Not Char.IsWhiteSpace(line(i - 1)) Then
                sb.Append(" "c)
            End If
            sb.Append(c)
        Next
        ' Spaces and tabs separate words here.
        Return sb.ToString().Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>
    ''' Determines the X/Y/Z position that the CNC will have AFTER executing
    ''' the G-code line at the given index.  Uses a binary search against the
    ''' pre-computed line-to-segment mapping so that the returned position is
    ''' the end-point of the most recently completed move.
    ''' This is critical: for plunge moves (G1 Z-5), the end point is at the
    ''' cutting depth (Z=-5), NOT at the line's start point (Z=safe).
    '''
    ''' Rapid-move lines are also included — the tool moves during rapids, so
    ''' their end-point must be reported in cases where no cut exists after.
    ''' </summary>
    Public Function GetPositionAtLine(lineIndex As Integer) As Media.Media3D.Point3D
        ' Find the last CUT segment whose line index <= current lineIndex
        Dim bestLine As Integer = -1
        Dim bestPos As New Media.Media3D.Point3D(0, 0, 0)

        ' Both searches rely on the maps being in line order. The candidate from the later line
        ' wins; one line produces only cut or only rapid segments, so the two cannot tie. A line
        ' without a move reports the end of the latest earlier move, and the origin is returned
        ' when there is none.
        If _CutSegments.Count > 0 AndAlso _CutSegmentLineMap.Count > 0 Then
            Dim lo As Integer = 0
            Dim hi As Integer = _CutSegmentLineMap.Count - 1
            Dim bestCutIdx As Integer = -1
            While lo <= hi
                Dim mid As Integer = (lo + hi) \ 2
                If _CutSegmentLineMap(mid) <= lineIndex Then
                    bestCutIdx = mid
                    lo = mid + 1
                Else
                    hi = mid - 1
                End If
            End While
            If bestCutIdx >= 0 AndAlso _CutSegmentLineMap(bestCutIdx) > bestLine Then
                bestLine = _CutSegmentLineMap(bestCutIdx)
                bestPos = _CutSegments(bestCutIdx).P2
            End If
        End If

        ' Find the last RAPID segment whose line index <= current lineIndex
        If _RapidSegments.Count > 0 AndAlso _RapidSegmentLineMap.Count > 0 Then
            Dim lo As Integer = 0
            Dim hi As Integer = _RapidSegmentLineMap.Count - 1
            Dim bestRapidIdx As Integer = -1
            While lo <= hi
                Dim mid As Integer = (lo + hi) \ 2
                If _RapidSegmentLineMap(mid) <= lineIndex Then
                    bestRapidIdx = mid
                    lo = mid + 1
                Else
                    hi = mid - 1
                End If
            End While
            If bestRapidIdx >= 0 AndAlso _RapidSegmentLineMap(bestRapidIdx) > bestLine Then
                bestLine = _RapidSegmentLineMap(bestRapidIdx)
                bestPos = _RapidSegments(bestRapidIdx).P2
            End If
        End If

        Return bestPos
    End Function

    ''' <summary>
    ''' Returns the active tool number at the given line index.
    ''' Uses binary search against the pre-computed _ToolChangeMap.
    ''' </summary>
    Public Function GetToolAtLine(lineIndex As Integer) As Integer
        If _ToolChangeMap.Count = 0 Then Return 0
        Dim lo As Integer = 0
        Dim hi As Integer = _ToolChangeMap.Count - 1
        Dim bestTool As Integer = _ToolChangeMap(0).Value
        While lo <= hi
            Dim mid As Integer = (lo + hi) \ 2
            If _ToolChangeMap(mid).Key <= lineIndex Then
                bestTool = _ToolChangeMap(mid).Value
                lo = mid + 1
            Else
                hi = mid - 1
            End If
        End While
        Return bestTool
    End Function
End Class
