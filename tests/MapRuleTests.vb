''' <summary>
''' The rules that opening a map and clicking a path rest on, each case a branch of its own.
''' </summary>
Public Class MapRuleTests
    ''' <summary>
    ''' Reuses the shared four-node map as the base that most cases alter.
    ''' </summary>
    Private Const T As String = JobTests.TMap
    ' The three-node map of the "nodes are too close" warning.
    Private Const CloseMap As String = "3 2 1 1  0 0 0  10 0 0  10 4 0  1 2 10  2 3 10  1  1 7"

    ''' <summary>
    ''' Each case cuts or changes one part of the base map. Examples are a missing count block, a
    ''' missing last blockage, an edge to node 0 or 5, a zero width, an open or blockage pointing
    ''' past the end, and an extra trailing value.
    ''' </summary>
    <Theory>
    <InlineData("4 3 2", "Incompleted map")>
    <InlineData("4 3 2 2  0 0 0  20 0 0  20 20 0  40 0 0  1 2 10  2 3 10  2 4 10  1 3  3 10", "Error: Incorrect numbering of nodes, edges, opens, or blockages")>
    <InlineData("4 3 2 2  0 0 0  20 0 0  20 20 0  40 0 0  1 2 10  2 0 10  2 4 10  1 3  3 10  2 10", "Error: Incorrect numbering of nodes or edges")>
    <InlineData("4 3 2 2  0 0 0  20 0 0  20 20 0  40 0 0  1 2 10  2 3 10  2 5 10  1 3  3 10  2 10", "Indexing error of edge 3: not existing node")>
    <InlineData("4 3 2 2  0 0 0  20 0 0  20 20 0  40 0 0  1 2 10  2 3 10  2 4 0  1 3  3 10  2 10", "Width of edge 3 must be strictly positive")>
    <InlineData("4 3 2 2  0 0 0  20 0 0  20 20 0  40 0 0  1 2 10  2 3 10  2 4 10  1 5  3 10  2 10", "Indexing error of open 2: not existing node")>
    <InlineData("4 3 2 2  0 0 0  20 0 0  20 20 0  40 0 0  1 2 10  2 3 10  2 4 10  1 3  4 10  2 10", "Indexing error of blockage 1: not existing edge")>
    <InlineData(T & " 7", "@Redundant data")>
    Public Sub ReadMapReplacesTheMapOnlyWhenItHasNoError(ByVal map As String, ByVal expected As String)
        ' Loading the three-node map first sets NN to 3. A rejected map can then be seen to leave
        ' the old map in place.
        Assert.Equal("", JobTests.LoadMap(CloseMap))
        Assert.Equal(expected, JobTests.LoadMap(map))
        ' Only the "@" message replaces the map, giving NN 4. Every other message leaves it at 3.
        Assert.Equal(If(expected.StartsWith("@"), 4, 3), wGetMap.NN)
    End Sub

    <Fact>
    Public Sub VerifyDataRejectsALetter()
        Assert.Equal("invalid character in file: x", wGetMap.VerifyData(JobTests.WriteMap("4 3 x"), 0))
    End Sub

    ''' <summary>
    ''' Each case changes one value of the base map. Moving node 4 up gives the angle warning,
    ''' lifting it in z gives the slope warning, and widths 14 and 5 fall on either side of the
    ''' accepted 10. Blockage offsets 2 and 17 lie near an end of an edge, and 25 lies past the
    ''' 20-long edge 2-4.
    ''' </summary>
    <Theory>
    <InlineData("5 4 2 2  0 0 0  20 0 0  20 20 0  40 0 0  20 -20 0  1 2 10  2 3 10  2 4 10  2 5 10  1 3  3 10  2 10", "Node 2 is having too large degree")>
    <InlineData(CloseMap, "$nodes are too close: 2 and 3")>
    <InlineData("4 3 2 2  0 0 0  20 0 0  20 20 0  40 5 0  1 2 10  2 3 10  2 4 10  1 3  3 10  2 10", "the edges at node 2 have complicated angle")>
    <InlineData("4 3 2 2  0 0 0  20 0 0  20 20 0  40 0 5  1 2 10  2 3 10  2 4 10  1 3  3 10  2 10", "Large slope at edge (2, 4)")>
    <InlineData("4 3 2 2  0 0 0  20 0 0  20 20 0  40 0 0  1 2 10  2 3 10  2 4 14  1 3  3 10  2 10", "Edge 3 is too wide")>
    <InlineData("4 3 2 2  0 0 0  20 0 0  20 20 0  40 0 0  1 2 10  2 3 10  2 4 5  1 3  3 10  2 10", "Edge 3 is too narraw")>
    <InlineData("4 3 2 2  0 0 0  20 0 0  20 20 0  40 0 0  1 2 10  2 3 10  2 1 10  1 3  3 10  2 10", "Edges 1(1, 2) and 3(2, 1) are the same")>
    <InlineData("4 3 2 2  0 0 0  20 0 0  20 20 0  40 0 0  1 2 10  2 3 10  2 4 10  1 3  3 2  2 10", "Blockage 1 is too close to node 2")>
    <InlineData("4 3 2 2  0 0 0  20 0 0  20 20 0  40 0 0  1 2 10  2 3 10  2 4 10  1 3  3 10  2 17", "Blockage 2 is too close to node 3")>
    <InlineData("4 3 2 2  0 0 0  20 0 0  20 20 0  40 0 0  1 2 10  2 3 10  2 4 10  1 3  3 25  2 10", "Blockage 1 is not in edge 3")>
    <InlineData("4 3 2 2  0 0 0  20 0 0  20 20 0  40 0 0  1 2 10  2 3 10  2 4 10  1 3  3 10  3 15", "Edge 3 has multiple blockages")>
    <InlineData("4 3 2 0  0 0 0  20 0 0  20 20 0  40 0 0  1 2 10  2 3 10  2 4 10  1 3", "$no blockages")>
    <InlineData("4 3 2 4  0 0 0  20 0 0  20 20 0  40 0 0  1 2 10  2 3 10  2 4 10  1 3  3 10  2 10  1 10  2 14", "$too many blockages")>
    <InlineData("5 3 2 2  0 0 0  20 0 0  20 20 0  40 0 0  60 60 0  1 2 10  2 3 10  2 4 10  1 3  3 10  2 10", "Map is not connected")>
    Public Sub VerifyMapWarns(ByVal map As String, ByVal warning As String)
        JobTests.LoadMap(map)
        ' Contains is used because VerifyMap can report several warnings in one string.
        Assert.Contains(warning, wGetMap.VerifyMap())
    End Sub

    ''' <summary>
    ''' Node 2 is the junction. From 1 or 4 toward the upper node 3, the turn is left or right.
    ''' Passing 1-2-4 is straight, returning 2-4-2 is a reversal, and 1-4 has no edge, which gives
    ''' "-".
    ''' </summary>
    <Theory>
    <InlineData(1, 2, 3, "L")>
    <InlineData(4, 2, 3, "R")>
    <InlineData(1, 2, 4, "F")>
    <InlineData(2, 4, 2, "B")>
    <InlineData(1, 4, 3, "-")>
    Public Sub GetTurn(ByVal fromNode As Integer, ByVal midNode As Integer, ByVal toNode As Integer, ByVal turn As String)
        JobTests.LoadMap(T)
        Assert.Equal(turn, wGetMap.getTurn(fromNode, midNode, toNode))
    End Sub

    <Fact>
    Public Sub GetTurnGoesForwardWhereRoundingLowersTheSecondHeading()
        ' The nodes (0,0), (3,2) and (12,8) lie on one line of slope 2/3. The turn must be F even
        ' when the two headings are rounded separately.
        JobTests.LoadMap("3 2 1 0  0 0 0  3 2 0  12 8 0  1 2 10  2 3 10  1")
        Assert.Equal("F", wGetMap.getTurn(1, 2, 3))
    End Sub

    <Fact>
    Public Sub LookupsRefuseWhatThePathCannotUse()
        JobTests.LoadMap(T)
        ' Node 2 is not an open, since only nodes 1 and 3 are.
        Assert.Equal(-1, wGetMap.NodeToOpen(2))
        Assert.Equal(-1, wGetMap.NodeToEdge(1, 4))
        wGetMap.BlockFlags(1) = 1
        ' Edge 3 holds blockage 1, so once that blockage is flagged, FindBlock refuses it.
        Assert.Equal(-1, wGetMap.FindBlock(3))
    End Sub
End Class
