' Loads a road map from a text file of numbers into module-level arrays, checks it, and answers
' lookups about it. ReadMap pulls numbers one at a time through GetOneNumber, which shares the
' reader sr and the line buffer TmpLine with it. It then builds nodes with adjacency lists, edges,
' opens and blockages, and changes no global state unless every check passes. VerifyMap, getTurn
' and the lookup functions need a successful ReadMap first. SavePathFile writes the Act entries
' out as C-style declarations. All arrays are 1-based and slot 0 is unused.
Imports System.IO

Module wGetMap
    ''' <summary>
    ''' Node coordinates plus an adjacency list: neighbors, eIndex and widthE are parallel arrays
    ''' filled at slots 1 to neighCnt with the neighbor node, the joining edge's index and that
    ''' edge's width.
    ''' </summary>
    Public Structure NodeType
        Dim x As Double
        Dim y As Double
        Dim z As Double
        Dim neighCnt As Integer
        Dim neighbors() As Integer
        Dim eIndex() As Integer
        Dim widthE() As Double
    End Structure

    ''' <summary>
    ''' Undirected edge between node indices b and e with width w; ReadMap lists it in both
    ''' endpoints' adjacency.
    ''' </summary>
    Public Structure EdgeType
        Dim b As Integer
        Dim e As Integer
        Dim w As Double
    End Structure

    ''' <summary>
    ''' Blockage on edge e at distance d from the edge's b node, as VerifyMap compares d with the
    ''' edge's horizontal length.
    ''' </summary>
    Public Structure BlockType
        Dim e As Integer
        Dim d As Double
    End Structure

    ''' <summary>
    ''' Sized count+1 and used from index 1; NN, NE, NO and NB hold those counts.
    ''' </summary>
    Public Map() As NodeType
    Public Edges() As EdgeType
    Public Opens() As Integer
    Public Blocks() As BlockType
    Public NN, NE, NO, NB As Integer
    ''' <summary>
    ''' Reader and unconsumed rest of the current line, shared by ReadMap and GetOneNumber so each
    ''' call continues where the last number ended.
    ''' </summary>
    Private sr As StreamReader
    Private TmpLine As String

    ''' <summary>
    ''' Scratch flags, indices 0 to count: VerifyMap reuses EdgeFlags as a per-edge blockage count
    ''' and NodeFlags as hop distances, with 10000 meaning not reached; FindBlock skips blockages
    ''' whose BlockFlags entry is non-zero.
    ''' </summary>
    Public EdgeFlags() As Integer
    Public NodeFlags() As Integer
    Public BlockFlags() As Integer

    Public iPathNodeSize As Integer
    Public ActSize As Integer
    ''' <summary>
    ''' Fixed capacity of indices 0 to 200; SavePathFile writes Act from index 3 through ActSize.
    ''' </summary>
    Public iPathNode(200) As Integer
    Public Act(200) As String
    ''' <summary>
    ''' Angle tolerance in radians for getTurn, and distance slack for the blockage spacing check.
    ''' </summary>
    Private Const TOL As Double = 0.01

    Public Function ReadMap(ByVal filename As String) As String
        sr = New StreamReader(filename)
        TmpLine = ""
        Dim warnings As String
        Dim temp As Double
        Dim rCode As Integer
        warnings = ""

        ' GetOneNumber codes: 2 positive integer, 1 zero, 0 other number, -1 unreadable token, -2
        ' end of file. Each count must therefore be a non-negative integer; a fractional or
        ' negative value gives code 0.
        temp = GetOneNumber(sr, rCode)
        If rCode = 0 Then
            sr.Close()
            sr = Nothing
            ReadMap = "Incorrect numeric format for number of nodes (NN)"
            Exit Function
        ElseIf rCode = -2 Then
            sr.Close()
            sr = Nothing
            ReadMap = "Incompleted map"
            Exit Function
        ElseIf rCode = -1 Then
            sr.Close()
            sr = Nothing
            ReadMap = "Incorrect data format for number of nodes (NN)"
            Exit Function
        End If
        Dim N, M, O, B As Integer
        N = CInt(temp)


        temp = GetOneNumber(sr, rCode)
        If rCode = 0 Then
            sr.Close()
            sr = Nothing
            ReadMap = "Incorrect numeric format for number of edges (NE)"
            Exit Function
        ElseIf rCode = -2 Then
            sr.Close()
            sr = Nothing
            ReadMap = "Incompleted map"
            Exit Function
        ElseIf rCode = -1 Then
            sr.Close()
            sr = Nothing
            ReadMap = "Incorrect data format for number of nodes (NE)"
            Exit Function
        End If
        M = CInt(temp)


        temp = GetOneNumber(sr, rCode)
        If rCode = 0 Then
            sr.Close()
            sr = Nothing
            ReadMap = "Incorrect numeric format for number of opens (NO)"
            Exit Function
        ElseIf rCode = -2 Then
            sr.Close()
            sr = Nothing
            ReadMap = "Incompleted map"
            Exit Function
        ElseIf rCode = -1 Then
            sr.Close()
            sr = Nothing
            ReadMap = "Incorrect data format for number of nodes (NO)"
            Exit Function
        End If
        O = CInt(temp)

        temp = GetOneNumber(sr, rCode)
        If rCode = 0 Then
            sr.Close()
            sr = Nothing
            ReadMap = "Incorrect numeric format for number of blockages (NB)"
            Exit Function
        ElseIf rCode = -2 Then
            sr.Close()
            sr = Nothing
            ReadMap = "Incompleted map"
            Exit Function
        ElseIf rCode = -1 Then
            sr.Close()
            sr = Nothing
            ReadMap = "Incorrect data format for number of nodes (NB)"
            Exit Function
        End If
        B = CInt(temp)

        Dim i, iArrayIndex As Integer
        ' Numbers expected after the counts: 3 coordinates per node, b, e and width per edge, one
        ' node per open, edge and distance per blockage. For N=4, M=3, O=2, B=1 that is
        ' 12+9+2+2=25. Each number takes at least one character, so a total above the stream's
        ' byte length cannot be present; the check also keeps the Integer conversion and array
        ' size in range.
        Dim lNum As Long = CLng(N) * 3 + CLng(M) * 3 + CLng(O) + CLng(B) * 2
        If lNum > sr.BaseStream.Length Or lNum > Integer.MaxValue Then
            sr.Close()
            sr = Nothing
            ReadMap = "Incompleted map"
            Exit Function
        End If
        Dim iNum As Integer = CInt(lNum)
        Dim tmpInputArray(iNum) As Double
        For i = 1 To iNum
            tmpInputArray(i) = GetOneNumber(sr, rCode)
            ' Only unreadable tokens and end of file stop here; fractional values are allowed
            ' because coordinates, widths and distances are real, and index fields are checked
            ' with NumType below.
            If rCode < 0 Then
                sr.Close()
                sr = Nothing
                ReadMap = "Error: Incorrect numbering of nodes, edges, opens, or blockages"
                Exit Function
            End If
        Next

        ' One extra read: any code of 0 or more means a readable number remains after the expected
        ' data, which gives a warning, not an error.
        temp = GetOneNumber(sr, rCode)
        If rCode >= 0 And warnings = "" Then
            warnings = "@Redundant data"
        End If
        sr.Close()
        sr = Nothing

        Dim newMap() As NodeType
        Dim newEdges() As EdgeType
        Dim newOpens() As Integer
        Dim newBlocks() As BlockType

        ' iArrayIndex walks the numbers in file order: all nodes, then all edges, then opens, then
        ' blockages.
        iArrayIndex = 1
        ReDim newMap(N)
        For i = 1 To N
            newMap(i).x = tmpInputArray(iArrayIndex)
            iArrayIndex = iArrayIndex + 1
            newMap(i).y = tmpInputArray(iArrayIndex)
            iArrayIndex = iArrayIndex + 1
            newMap(i).z = tmpInputArray(iArrayIndex)
            iArrayIndex = iArrayIndex + 1

            newMap(i).neighCnt = 0
            ' Initial capacity of six neighbors; growNeighbors doubles it as needed.
            ReDim newMap(i).neighbors(6)
            ReDim newMap(i).eIndex(6)
            ReDim newMap(i).widthE(6)
        Next

        ReDim newEdges(M)
        For i = 1 To M
            ' Endpoints must be positive integers; the upper bound against N is checked once the
            ' width has been read.
            If NumType(tmpInputArray(iArrayIndex)) < 2 Then
                ReadMap = "Error: Incorrect numbering of nodes or edges"
                Exit Function
            Else
                ' The Double-to-Integer assignment is exact because NumType has confirmed a whole
                ' value.
                newEdges(i).b = tmpInputArray(iArrayIndex)
                iArrayIndex = iArrayIndex + 1
            End If
            If NumType(tmpInputArray(iArrayIndex)) < 2 Then
                ReadMap = "Error: Incorrect numbering of nodes or edges"
                Exit Function
            Else
                newEdges(i).e = tmpInputArray(iArrayIndex)
                iArrayIndex = iArrayIndex + 1
            End If

            If tmpInputArray(iArrayIndex) <= 0.0 Then
                ReadMap = "Width of edge " & i & " must be strictly positive"
                Exit Function
            End If
            newEdges(i).w = tmpInputArray(iArrayIndex)
            iArrayIndex = iArrayIndex + 1

            If newEdges(i).b > N Or newEdges(i).e > N Then
                ReadMap = "Indexing error of edge " & i & ": not existing node"
                Exit Function
            End If
            'NeighCnt is 1 more than the coordinate index of the free slot
            'first subscript is the index of the node
            'second subscript is the coordinate of the neighbor
            growNeighbors(newMap(newEdges(i).b))
            ' The growNeighbors call just above keeps slot neighCnt+1 in range. The edge is added
            ' to both endpoints, making adjacency undirected; an edge with b = e adds two entries
            ' to the same node.
            newMap(newEdges(i).b).neighCnt = newMap(newEdges(i).b).neighCnt + 1
            newMap(newEdges(i).b).neighbors(newMap(newEdges(i).b).neighCnt) = newEdges(i).e
            newMap(newEdges(i).b).eIndex(newMap(newEdges(i).b).neighCnt) = i
            newMap(newEdges(i).b).widthE(newMap(newEdges(i).b).neighCnt) = newEdges(i).w
            growNeighbors(newMap(newEdges(i).e))
            newMap(newEdges(i).e).neighCnt = newMap(newEdges(i).e).neighCnt + 1
            newMap(newEdges(i).e).neighbors(newMap(newEdges(i).e).neighCnt) = newEdges(i).b
            newMap(newEdges(i).e).eIndex(newMap(newEdges(i).e).neighCnt) = i
            newMap(newEdges(i).e).widthE(newMap(newEdges(i).e).neighCnt) = newEdges(i).w
        Next

        ReDim newOpens(O)
        For i = 1 To O
            ' An open names a node, so it must be an integer from 1 to N.
            If NumType(tmpInputArray(iArrayIndex)) < 2 Then
                ReadMap = "Indexing error of open " & i & ": must be strictly positive integer"
                Exit Function
            ElseIf tmpInputArray(iArrayIndex) > N Then
                ReadMap = "Indexing error of open " & i & ": not existing node"
                Exit Function
            End If
            newOpens(i) = tmpInputArray(iArrayIndex)
            iArrayIndex = iArrayIndex + 1
        Next

        ReDim newBlocks(B)
        For i = 1 To B
            ' The blockage's edge must be an integer from 1 to M; its distance d is taken as is
            ' and checked later by VerifyMap.
            If NumType(tmpInputArray(iArrayIndex)) < 2 Then
                ReadMap = "Indexing error of blockage " & i & ": must be strictly positive integer"
                Exit Function
            ElseIf tmpInputArray(iArrayIndex) > M Then
                ReadMap = "Indexing error of blockage " & i & ": not existing edge"
                Exit Function
            End If
            newBlocks(i).e = tmpInputArray(iArrayIndex)
            iArrayIndex = iArrayIndex + 1

            newBlocks(i).d = tmpInputArray(iArrayIndex)
            iArrayIndex = iArrayIndex + 1
        Next

        ' Set before committing; the assignments below run only when no earlier check exited.
        ReadMap = warnings

        Map = newMap
        Edges = newEdges
        Opens = newOpens
        Blocks = newBlocks
        NN = N
        NE = M
        NO = O
        NB = B

        ' Clears any previous path and resets flags: edges and blockages to 0, nodes to 10000, the
        ' unreached value used by GetDist.
        ActSize = 0
        iPathNodeSize = 0
        ReDim EdgeFlags(NE)
        initFlgArray(EdgeFlags, NE, 0)
        ReDim BlockFlags(NB)
        initFlgArray(BlockFlags, NB, 0)
        ReDim NodeFlags(NN)
        initFlgArray(NodeFlags, NN, 10000)

    End Function

    ''' <summary>
    ''' Scans the raw file for characters that cannot belong to numbers and returns a message naming
    ''' the first one, or an empty string. Strictness 0 also allows e and E for exponents; any other
    ''' value rejects them. Char.IsNumber accepts Unicode numeric characters as well as 0-9. It
    ''' overwrites TmpLine, which ReadMap resets before parsing.
    ''' </summary>
    Public Function VerifyData(ByVal filename As String, ByVal strictness As Integer) As String
        sr = New StreamReader(filename)
        TmpLine = ""
        Dim testchar As Char
        Dim i As Integer
        If strictness = 0 Then
            Do While sr.Peek() >= 0
                TmpLine = sr.ReadLine()
                For i = 0 To TmpLine.Length - 1
                    testchar = TmpLine.Chars(i)
                    If Not (Char.IsNumber(testchar) Or Char.IsWhiteSpace(testchar) _
                    Or CStr(testchar) = "." Or CStr(testchar) = "+" Or CStr(testchar) = "-" _
                    Or CStr(testchar) = "e" Or CStr(testchar) = "E") Then
                        sr.Close()
                        Return "invalid character in file: " & testchar
                    End If
                Next
            Loop
        Else ' if strictness = 1
            Do While sr.Peek() >= 0
                TmpLine = sr.ReadLine()
                For i = 0 To TmpLine.Length - 1
                    testchar = TmpLine.Chars(i)
                    If Not (Char.IsNumber(testchar) Or Char.IsWhiteSpace(testchar) _
                    Or CStr(testchar) = "." Or CStr(testchar) = "+" Or CStr(testchar) = "-") Then
                        sr.Close()
                        Return "invalid character in file: " & testchar
                    End If
                Next
            Loop
        End If
        sr.Close()
        Return ""
    End Function

    ''' <summary>
    ''' Checks the loaded map against layout rules and returns Nothing when none fails, else "$" and
    ''' the messages joined by addWarn. Needs a successful ReadMap. Most checks only add warnings,
    ''' but the first too-short edge at an intersection returns at once and skips every later check.
    ''' </summary>
    Public Function VerifyMap() As String
        Dim a, fromX, fromY As Double
        Dim b, toX, toY As Double
        Dim EdgeWarn(3) As Integer
        Dim NeighBuildingCnt, k, l, m, n As Integer
        Dim x, buildingInterval As Double
        Dim angle As Double

        ' An intersection is a node of degree two or more; more than 19 of them gives a warning.
        NeighBuildingCnt = 0
        For k = 1 To NN
            If Map(k).neighCnt > 1 Then
                NeighBuildingCnt = NeighBuildingCnt + 1
            End If
        Next
        If NeighBuildingCnt > 19 Then
            VerifyMap = addWarn(VerifyMap, "too many intersections")
        End If
        If NE > 20 Then
            VerifyMap = addWarn(VerifyMap, "too many edges")
        End If
        If NB < 1 Then
            VerifyMap = addWarn(VerifyMap, "no blockages")
        ElseIf NB > 3 Then
            VerifyMap = addWarn(VerifyMap, "too many blockages")
        End If
        If NO > NN Then
            VerifyMap = addWarn(VerifyMap, "too many opens")
        End If
        ' An open must be an end node of degree 1. Interior, isolated and repeated opens are
        ' reported, with duplicates found by comparing each pair once.
        For k = 1 To NO
            If Map(Opens(k)).neighCnt > 1 Then
                VerifyMap = addWarn(VerifyMap, "Invalid map since opening " & k & " at node " _
                     & Opens(k) & " is located at an interior point.")
            End If
            If Map(Opens(k)).neighCnt = 0 Then
                VerifyMap = addWarn(VerifyMap, "Open " & k & " is at a zero degree node (node " _
                                   & Opens(k) & ")")
            End If
            For l = k + 1 To NO
                If Opens(k) = Opens(l) Then
                    VerifyMap = addWarn(VerifyMap, "Opens " & k & " and " & l _
                                    & " are both at node " & Opens(k))
                End If
            Next l
        Next k

        For m = 1 To NN
            If Map(m).neighCnt > 3 Then
                VerifyMap = addWarn(VerifyMap, "Node " & m & " is having too large degree")
            End If
            If Map(m).neighCnt > 1 Then
                For n = 1 To Map(m).neighCnt
                    ' The horizontal length of each edge at an intersection must be at least 6.
                    buildingInterval = edgeLength(Map(m).eIndex(n))
                    If buildingInterval < 6.0 Then
                        VerifyMap = addWarn(VerifyMap, "nodes are too close: " & m & " and " & Map(m).neighbors(n))
                        Exit Function
                    End If
                Next n
                ' Angles are measured from the direction to the first neighbor. Every other edge
                ' must sit at π/2, π or 3π/2 from it, within 0.1 radian, and each of these can be
                ' used once; EdgeWarn(1..3) marks them. Neighbors east, north and west give π/2
                ' and π and pass; neighbors east and northeast give π/4 and are reported. The
                ' first bad edge stops the check for that node.
                fromX = Map(Map(m).neighbors(1)).x - Map(m).x
                fromY = Map(Map(m).neighbors(1)).y - Map(m).y
                a = GetAngle(fromX, fromY)
                For n = 1 To 3
                    EdgeWarn(n) = 0
                Next n
                For n = 2 To Map(m).neighCnt
                    toX = Map(Map(m).neighbors(n)).x - Map(m).x
                    toY = Map(Map(m).neighbors(n)).y - Map(m).y
                    b = GetAngle(toX, toY)
                    ' Adding 2π keeps the remainder non-negative. For example a=3π/2 and b=0 give
                    ' π/2.
                    angle = (b - a + 2 * Math.PI) Mod (2 * Math.PI)
                    If Math.Abs(angle - Math.PI / 2.0) < 0.1 And EdgeWarn(1) = 0 Then
                        EdgeWarn(1) = 1
                    ElseIf Math.Abs(angle - Math.PI) < 0.1 And EdgeWarn(2) = 0 Then
                        EdgeWarn(2) = 1
                    ElseIf Math.Abs(angle - 3 * Math.PI / 2.0) < 0.1 And EdgeWarn(3) = 0 Then
                        EdgeWarn(3) = 1
                    Else
                        VerifyMap = addWarn(VerifyMap, "the edges at node " & m & " have complicated angle")
                        Exit For
                    End If
                Next n
            End If
        Next m

        For l = 1 To NE
            ' Slope is height difference over horizontal length; a rise of 1 over length 8 gives
            ' 0.125 and is reported.
            If Math.Abs(Map(Edges(l).e).z - Map(Edges(l).b).z) / edgeLength(l) > 0.1 Then
                VerifyMap = addWarn(VerifyMap, "Large slope at edge (" & Edges(l).b & ", " & Edges(l).e & ")")
            End If
            ' A width outside 8 to 12 is reported.
            If Edges(l).w > 12.0 Then
                VerifyMap = addWarn(VerifyMap, "Edge " & l & " is too wide")
            ElseIf Edges(l).w < 8.0 Then
                VerifyMap = addWarn(VerifyMap, "Edge " & l & " is too narraw")
            End If
        Next l

        ' Pairs joining the same two nodes in either direction are reported once per pair.
        For k = 1 To NE
            For l = k + 1 To NE
                If edgeSame(k, l) Then
                    VerifyMap = addWarn(VerifyMap, "Edges " & k & "(" & Edges(k).b & ", " _
                                & Edges(k).e & ")" & " and " & l & "(" & Edges(l).b _
                                & ", " & Edges(l).e & ")" & " are the same")
                End If
            Next l
        Next k

        ' EdgeFlags now counts blockages per edge.
        initFlgArray(EdgeFlags, NE, 0)
        For m = 1 To NB
            x = edgeLength(Blocks(m).e)
            ' d is measured from node b, so the gap to b is d and the gap to e is x - d; each must
            ' be at least 6 - TOL when the blockage lies on the edge. With x = 20, d = 3 is too
            ' close to b, d = 16 leaves 4 and is too close to e, and d = 25 is reported as off the
            ' edge.
            If (Blocks(m).d < 6 - TOL) And Blocks(m).d < x Then
                VerifyMap = addWarn(VerifyMap, "Blockage " & m & " is too close to node " _
                        & Edges(Blocks(m).e).b)
            End If
            If (x - Blocks(m).d < 6 - TOL) And Blocks(m).d < x Then
                VerifyMap = addWarn(VerifyMap, "Blockage " & m & " is too close to node " _
                        & Edges(Blocks(m).e).e)
            End If
            If (Blocks(m).d > x) Then
                VerifyMap = addWarn(VerifyMap, "Blockage " & m & " is not in edge " _
                        & Blocks(m).e)
            End If
            ' Reported when the edge already has exactly one blockage, so the second blockage on
            ' an edge triggers it.
            If EdgeFlags(Blocks(m).e) = 1 Then
                VerifyMap = addWarn(VerifyMap, "Edge " & Blocks(m).e & " has multiple blockages")
            End If
            EdgeFlags(Blocks(m).e) = EdgeFlags(Blocks(m).e) + 1
        Next m

        ' NodeFlags is reused for hop distances.
        initFlgArray(NodeFlags, NN, 10000)
        ' Walk starts from node 1, if the map has one. Any node still at 10000 afterwards cannot be
        ' reached.
        If NN > 0 Then GetDist(NodeFlags, 1, 0)

        For m = 1 To NN
            If NodeFlags(m) = 10000 Then
                VerifyMap = addWarn(VerifyMap, "Map is not connected")
                Exit For
            End If
        Next m
    End Function

    ''' <summary>
    ''' Turn at midNode when going fromNode→midNode→toNode. c is the counterclockwise change of
    ''' heading: π/2 is "L", 3π/2 is "R", 0 (or 2π) is "F", π is "B", anything else within TOL of
    ''' none of these is "-".
    ''' </summary>
    Public Function getTurn(ByVal fromNode As Integer, ByVal midNode As Integer, ByVal toNode As Integer) As String
        Dim fromX, fromY, toX, toY, a, b As Double
        fromX = Map(midNode).x - Map(fromNode).x
        fromY = Map(midNode).y - Map(fromNode).y
        toX = Map(toNode).x - Map(midNode).x
        toY = Map(toNode).y - Map(midNode).y
        a = GetAngle(fromX, fromY)
        b = GetAngle(toX, toY)
        ' Heading east (a = 0) then north (b = π/2) gives c = π/2, so "L"; heading north then east
        ' gives 3π/2, so "R".
        Dim c As Double = (b - a + 2 * Math.PI) Mod (2 * Math.PI)
        If Math.Abs(c - 3 * Math.PI / 2.0) < TOL Then
            Return "R"
        ElseIf Math.Abs(c - Math.PI / 2.0) < TOL Then
            Return "L"
        ElseIf Math.Abs(c) < TOL Or Math.Abs(c - 2 * Math.PI) < TOL Then
            Return "F"
        ElseIf Math.Abs(c - Math.PI) < TOL Then
            Return "B"
        Else
            Return "-"
        End If
    End Function

    ''' <summary>
    ''' Direction of (x, y) in radians, counterclockwise from the positive x axis, in [0, 2π). For x
    ''' ≥ 0, Asin gives -π/2 to π/2, and adding 2π before Mod lifts negatives. For x &lt; 0 the
    ''' angle is π minus Asin(y/r), shifted by 3π so it stays positive: (-1, 1) gives -π/4 + 3π =
    ''' 11π/4, which Mod 2π makes 3π/4. A zero vector gives 0/0, so the result is NaN and matches
    ''' none of the turn or angle tests.
    ''' </summary>
    Public Function GetAngle(ByVal x As Double, ByVal y As Double) As Double
        Dim xy As Double = Math.Sqrt(x * x + y * y)
        If x >= 0.0 Then
            Return (Math.Asin(y / xy) + 2 * Math.PI) Mod (2 * Math.PI)
        Else
            Return (Math.Asin(-y / xy) + 3 * Math.PI) Mod (2 * Math.PI)
        End If
    End Function

    ''' <summary>
    ''' Depth-first fill of hop counts. It stores NVal at initN and recurses into each neighbor
    ''' whose value exceeds NVal+1, so a node is revisited when a shorter route reaches it. Every
    ''' reachable node ends with its fewest hops from the start. Arrays are reference types, so
    ''' writes through the ByVal Flgs reach the caller's array. Recursion depth can grow with the
    ''' number of nodes.
    ''' </summary>
    Private Sub GetDist(ByVal Flgs() As Integer, ByVal initN As Integer, ByVal NVal As Integer)
        Dim it As Integer
        Dim neighbor As Integer
        Flgs(initN) = NVal
        For it = 1 To Map(initN).neighCnt
            neighbor = Map(initN).neighbors(it)
            If Flgs(neighbor) > NVal + 1 Then
                GetDist(Flgs, neighbor, NVal + 1)
            End If
        Next it
    End Sub

    ''' <summary>
    ''' Reads the next number, continuing in TmpLine where the previous call stopped. resultcode is
    ''' NumType of the value, or -1 when the token will not convert (such as "1-2" or "e") or
    ''' overflows NumType's CInt, or -2 at end of file. Any character other than digits, signs, the
    ''' point and e/E separates numbers. The line "  3, 4.5" yields 3, leaving ", 4.5", then 4.5
    ''' with code 0.
    ''' </summary>
    Private Function GetOneNumber(ByRef sr As StreamReader, ByRef resultcode As Integer) As Double
        Dim temp As String = ""
        '========================================================================================
        ' Set TmpLine to point to the next line
        '========================================================================================
        Do While TmpLine = Nothing
            ' An empty string equals Nothing in VB comparisons, so blank lines are skipped as well
            ' as an exhausted buffer.
            If sr.Peek() < 0 Then
                'EOF marker detected
                resultcode = -2
                GetOneNumber = 0
                Exit Function
            End If
            TmpLine = sr.ReadLine()
        Loop
        '========================================================================================
        ' Strip off all leading (and interspersed) non-numeric characters
        '========================================================================================
        Do While Not IsNumChar(TmpLine(0))
            TmpLine = TmpLine.Remove(0, 1)
            ' When stripping empties the line, the search continues on the next line.
            Do While TmpLine = Nothing
                If sr.Peek() < 0 Then
                    'EOF marker detected
                    resultcode = -2
                    GetOneNumber = 0
                    Exit Function
                End If
                TmpLine = sr.ReadLine()
            Loop
        Loop
        '========================================================================================
        ' Add all numeric characters in the rest of the line until the next non-numeric character
        '========================================================================================
        Try
            Do While IsNumChar(TmpLine(0))
                temp = temp & TmpLine(0)
                TmpLine = TmpLine.Remove(0, 1)
                ' Reaching the end of the line ends the token, so a number never spans two lines.
                Do While TmpLine = Nothing
                    resultcode = NumType(CDbl(temp))
                    GetOneNumber = CDbl(temp)
                    Exit Function
                Loop
            Loop

            resultcode = NumType(CDbl(temp))
            GetOneNumber = CDbl(temp)
        Catch
            resultcode = -1
            GetOneNumber = 0
        End Try
    End Function

    ''' <summary>
    ''' Doubles the three parallel arrays when every slot above 0 is used: 6 slots grow to 12, then
    ''' 24. Call it before incrementing neighCnt.
    ''' </summary>
    Private Sub growNeighbors(ByRef node As NodeType)
        If node.neighCnt >= UBound(node.neighbors) Then
            Dim size As Integer = UBound(node.neighbors) * 2
            ReDim Preserve node.neighbors(size)
            ReDim Preserve node.eIndex(size)
            ReDim Preserve node.widthE(size)
        End If
    End Sub

    ''' <summary>
    ''' True for one character that can appear in a number: a digit, a sign, a decimal point or an
    ''' exponent letter.
    ''' </summary>
    Private Function IsNumChar(ByVal c As String) As Boolean
        IsNumChar = (IsNumeric(c) _
        Or c = "+" Or c = "-" _
        Or c = "." _
        Or c = "E" Or c = "e")
    End Function

    ''' <summary>
    ''' Classifies a value: 2 for a positive whole number, 1 for zero, 0 for negative or fractional.
    ''' CInt rounds, so n = CInt(n) holds only for whole values; values beyond Integer range make
    ''' CInt throw.
    ''' </summary>
    Private Function NumType(ByVal n As Double) As Integer
        If n = CInt(n) And CInt(n) > 0 Then
            Return 2
        ElseIf n = CInt(n) And CInt(n) = 0 Then
            Return 1
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' The first message gets a leading "$"; later ones follow a carriage return and two spaces. A
    ''' Nothing start counts as empty.
    ''' </summary>
    Private Function addWarn(ByVal originWarn As String, ByVal toAdd As String) As String
        If originWarn = "" Then
            Return "$" & toAdd
        Else
            Return originWarn & vbCr & "  " & toAdd
        End If
    End Function

    ''' <summary>
    ''' Horizontal length of edge i from its endpoints' x and y; z is ignored.
    ''' </summary>
    Private Function edgeLength(ByVal i As Integer) As Double
        Dim dx, dy As Double
        dx = Map(Edges(i).e).x - Map(Edges(i).b).x
        dy = Map(Edges(i).e).y - Map(Edges(i).b).y
        Return Math.Sqrt(dx * dx + dy * dy)
    End Function

    ''' <summary>
    ''' Same length, including the height difference.
    ''' </summary>
    Private Function edgeLength3D(ByVal i As Integer) As Double
        Dim dx, dy, dz As Double
        dx = Map(Edges(i).e).x - Map(Edges(i).b).x
        dy = Map(Edges(i).e).y - Map(Edges(i).b).y
        dz = Map(Edges(i).e).z - Map(Edges(i).b).z
        Return Math.Sqrt(dx * dx + dy * dy + dz * dz)
    End Function

    ''' <summary>
    ''' True when edges i and j join the same two nodes, in either direction.
    ''' </summary>
    Private Function edgeSame(ByVal i As Integer, ByVal j As Integer) As Boolean
        If Edges(i).b = Edges(j).b And Edges(i).e = Edges(j).e Then
            Return True
        ElseIf Edges(i).e = Edges(j).b And Edges(i).b = Edges(j).e Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Index of the first open at node iNode, or -1.
    ''' </summary>
    Public Function NodeToOpen(ByVal iNode As Integer) As Integer
        Dim i As Integer
        For i = 1 To NO
            If iNode = Opens(i) Then
                Return i
            End If
        Next i
        Return -1
    End Function

    ''' <summary>
    ''' Edge joining node i to node j, found through i's adjacency list; first match or -1. Works in
    ''' either direction because each edge appears in both endpoints' lists.
    ''' </summary>
    Public Function NodeToEdge(ByVal i As Integer, ByVal j As Integer) As Integer
        Dim k As Integer
        For k = 1 To Map(i).neighCnt
            If Map(i).neighbors(k) = j Then
                Return Map(i).eIndex(k)
            End If
        Next k
        Return -1
    End Function

    ''' <summary>
    ''' First blockage on edge ie whose BlockFlags entry is still 0, or -1; FindBlockOrigin below
    ''' ignores the flags.
    ''' </summary>
    Public Function FindBlock(ByVal ie As Integer) As Integer
        Dim i As Integer
        For i = 1 To NB
            If Blocks(i).e = ie And BlockFlags(i) = 0 Then
                Return i
            End If
        Next i
        Return -1
    End Function

    Public Function FindBlockOrigin(ByVal ie As Integer) As Integer
        Dim i As Integer
        For i = 1 To NB
            If Blocks(i).e = ie Then
                Return i
            End If
        Next i
        Return -1
    End Function

    ''' <summary>
    ''' Fills indices 0 through len inclusive, so arr must have an upper bound of at least len.
    ''' </summary>
    Public Sub initFlgArray(ByRef arr() As Integer, ByVal len As Integer, ByVal ele As Integer)
        Dim i As Integer
        For i = 0 To len
            arr(i) = ele
        Next i
    End Sub

    ''' <summary>
    ''' Writes two C declarations, each ending in a carriage return: PathSize set to ActSize - 1,
    ''' and Path as the concatenation of Act(3) through Act(ActSize). Entries 1 and 2 are not
    ''' written.
    ''' </summary>
    Public Sub SavePathFile(ByVal FileName As String)
        Dim i As Integer
        Dim sw As StreamWriter = New StreamWriter(FileName)
        sw.Write("int PathSize = " & ActSize - 1 & ";" & vbCr)
        sw.Write("char * Path = """)
        For i = 3 To ActSize
            sw.Write(Act(i))
        Next i
        sw.Write(""";")
        sw.Write(vbCr)
        sw.Close()
    End Sub

End Module
