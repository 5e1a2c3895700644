Namespace Jalribex.DifferenceEngine

    ''' <summary>
    ''' How hard the engine searches: Slow finds the fewest changes; Medium matches the longest
    ''' common runs and Fast the first ones, which may report more changes.
    ''' </summary>
    Public Enum DiffEngineLevel
        Fast = 0
        Medium = 1
        Slow = 2
    End Enum

    Public Enum DiffResultSpanStatus
        NoChange
        Replace
        DeleteSource
        AddDestination
    End Enum

    ''' <summary>
    ''' A run of Length items at SourceIndex and DestIndex; a deleted run has no destination items
    ''' and an added one no source items.
    ''' </summary>
    Public Class DiffResultSpan
        Public Status As DiffResultSpanStatus
        Public SourceIndex As Integer
        Public DestIndex As Integer
        Public Length As Integer
    End Class

    Public Class DiffEngine

        ''' <summary>
        ''' The edit script that turns source into dest, in order.
        ''' </summary>
        Public Shared Function ProcessDiff(Of T)(ByVal source As IList(Of T), ByVal dest As IList(Of T), ByVal level As DiffEngineLevel) As List(Of DiffResultSpan)
            Dim matches As New List(Of Integer())
            Dim sHi As Integer = source.Count, dHi As Integer = dest.Count
            Dim prefix As Integer = 0
            While prefix < sHi AndAlso prefix < dHi AndAlso Equals(source(prefix), dest(prefix))
                matches.Add(New Integer() {prefix, prefix})
                prefix += 1
            End While
            Dim suffix As New List(Of Integer())
            While sHi > prefix AndAlso dHi > prefix AndAlso Equals(source(sHi - 1), dest(dHi - 1))
                sHi -= 1
                dHi -= 1
                suffix.Insert(0, New Integer() {sHi, dHi})
            End While
            If level = DiffEngineLevel.Slow Then
                ShortestMatches(source, prefix, sHi, dest, prefix, dHi, matches)
            Else
                RunMatches(source, prefix, sHi, dest, prefix, dHi, level = DiffEngineLevel.Medium, matches)
            End If
            matches.AddRange(suffix)
            Return Spans(matches, source.Count, dest.Count)
        End Function

        Private Shared Shadows Function Equals(Of T)(ByVal a As T, ByVal b As T) As Boolean
            Return EqualityComparer(Of T).Default.Equals(a, b)
        End Function

        ''' <summary>
        ''' Myers' shortest edit script between the two ranges: adds the matched pairs in order.
        ''' </summary>
        Private Shared Sub ShortestMatches(Of T)(ByVal a As IList(Of T), ByVal aLo As Integer, ByVal aHi As Integer, ByVal b As IList(Of T), ByVal bLo As Integer, ByVal bHi As Integer, ByVal matches As List(Of Integer()))
            Dim n As Integer = aHi - aLo, m As Integer = bHi - bLo, max As Integer = n + m
            ' v(k + offset) is the furthest x on diagonal k; trace(d) keeps diagonals -d-1 to d+1
            ' of v as it stood before step d, to walk the path back.
            Dim offset As Integer = max + 1
            Dim v(2 * max + 2) As Integer
            Dim trace As New List(Of Integer())
            Dim x, y As Integer
            For d As Integer = 0 To max
                Dim snapshot(2 * d + 2) As Integer
                Array.Copy(v, offset - d - 1, snapshot, 0, 2 * d + 3)
                trace.Add(snapshot)
                For k As Integer = -d To d Step 2
                    If k = -d OrElse (k <> d AndAlso v(k - 1 + offset) < v(k + 1 + offset)) Then
                        x = v(k + 1 + offset)
                    Else
                        x = v(k - 1 + offset) + 1
                    End If
                    y = x - k
                    While x < n AndAlso y < m AndAlso Equals(a(aLo + x), b(bLo + y))
                        x += 1
                        y += 1
                    End While
                    v(k + offset) = x
                    If x >= n AndAlso y >= m Then
                        Dim found As New List(Of Integer())
                        For back As Integer = d To 0 Step -1
                            Dim vb() As Integer = trace(back)
                            Dim kb As Integer = x - y
                            Dim prevK As Integer
                            If kb = -back OrElse (kb <> back AndAlso vb(kb - 1 + back + 1) < vb(kb + 1 + back + 1)) Then prevK = kb + 1 Else prevK = kb - 1
                            Dim prevX As Integer = vb(prevK + back + 1), prevY As Integer = prevX - prevK
                            While x > prevX AndAlso y > prevY
                                x -= 1
                                y -= 1
                                found.Add(New Integer() {aLo + x, bLo + y})
                            End While
                            x = prevX
                            y = prevY
                        Next
                        found.Reverse()
                        matches.AddRange(found)
                        Return
                    End If
                Next
            Next
        End Sub

        ''' <summary>
        ''' Matches a common run in the ranges, the longest or the first found, then the parts on
        ''' either side of it.
        ''' </summary>
        Private Shared Sub RunMatches(Of T)(ByVal a As IList(Of T), ByVal aLo As Integer, ByVal aHi As Integer, ByVal b As IList(Of T), ByVal bLo As Integer, ByVal bHi As Integer, ByVal longest As Boolean, ByVal matches As List(Of Integer()))
            Do While aLo < aHi AndAlso bLo < bHi
                Dim bestA As Integer = -1, bestB As Integer = -1, bestLen As Integer = 0
                For i As Integer = aLo To aHi - 1
                    For j As Integer = bLo To bHi - 1
                        If Equals(a(i), b(j)) Then
                            Dim length As Integer = 1
                            While i + length < aHi AndAlso j + length < bHi AndAlso Equals(a(i + length), b(j + length))
                                length += 1
                            End While
                            If length > bestLen Then
                                bestA = i
                                bestB = j
                                bestLen = length
                            End If
                            If Not longest Then Exit For
                        End If
                    Next
                    If Not longest AndAlso bestLen > 0 Then Exit For
                Next
                If bestLen = 0 Then Exit Do
                RunMatches(a, aLo, bestA, b, bLo, bestB, longest, matches)
                For q As Integer = 0 To bestLen - 1
                    matches.Add(New Integer() {bestA + q, bestB + q})
                Next
                aLo = bestA + bestLen
                bLo = bestB + bestLen
            Loop
        End Sub

        ''' <summary>
        ''' Turns the ordered matched pairs into spans: matched runs are unchanged; between them the
        ''' items of both sides are replaced, and the rest of the longer side deleted or added.
        ''' </summary>
        Private Shared Function Spans(ByVal matches As List(Of Integer()), ByVal sourceCount As Integer, ByVal destCount As Integer) As List(Of DiffResultSpan)
            Dim result As New List(Of DiffResultSpan)
            Dim s As Integer = 0, d As Integer = 0
            matches.Add(New Integer() {sourceCount, destCount})
            For Each pair As Integer() In matches
                Dim common As Integer = Math.Min(pair(0) - s, pair(1) - d)
                AddSpan(result, DiffResultSpanStatus.Replace, s, d, common)
                AddSpan(result, DiffResultSpanStatus.DeleteSource, s + common, d + common, pair(0) - s - common)
                AddSpan(result, DiffResultSpanStatus.AddDestination, s + common, d + common, pair(1) - d - common)
                If pair(0) < sourceCount Then AddSpan(result, DiffResultSpanStatus.NoChange, pair(0), pair(1), 1)
                s = pair(0) + 1
                d = pair(1) + 1
            Next
            Return result
        End Function

        Private Shared Sub AddSpan(ByVal result As List(Of DiffResultSpan), ByVal status As DiffResultSpanStatus, ByVal sourceIndex As Integer, ByVal destIndex As Integer, ByVal length As Integer)
            If length <= 0 Then Exit Sub
            If result.Count > 0 Then
                Dim last As DiffResultSpan = result(result.Count - 1)
                If last.Status = status AndAlso last.SourceIndex + If(status = DiffResultSpanStatus.AddDestination, 0, last.Length) = sourceIndex _
                        AndAlso last.DestIndex + If(status = DiffResultSpanStatus.DeleteSource, 0, last.Length) = destIndex Then
                    last.Length += length
                    Exit Sub
                End If
            End If
            result.Add(New DiffResultSpan With {.Status = status, .SourceIndex = sourceIndex, .DestIndex = destIndex, .Length = length})
        End Sub

    End Class
End Namespace
