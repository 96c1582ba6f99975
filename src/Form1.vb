' Loads a map file, draws its nodes, edges, open marks and blockages on Panel1, and lets the user
' build a path by clicking nodes one at a time. The map and the path state (iPathNode,
' iPathNodeSize, Act, ActSize, BlockFlags) live in wGetMap. Panel1_Paint1 only reads that state,
' while the mouse, Back and Clear handlers change it and then call Panel1.Refresh so the panel is
' redrawn from it. The order matters: OpenMapWrapper must load a map, then the select button turns
' on nodeClickingMode, then MouseDown hit-tests against the screen positions from the last paint
' and MouseUp appends the node it found. Saving and uploads are passed on to wGetMap and
' wSystemComm.
Imports System
Imports System.IO
Imports System.Diagnostics
Imports System.Threading
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic

Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only OpenMapWrapper sets this True, after ReadMap returns an empty message or one starting
    ''' with "@". Form1_Load sets it False, and Panel1_Paint1 draws nothing while it is False.
    ''' </summary>
    Private stateMapLoaded As Boolean
    ''' <summary>
    ''' Toggled by btnSelectPathManually_Click. While it is True, the mouse handlers pick nodes, and
    ''' ToolBar1, TreeView1 and MenuItem14 are disabled.
    ''' </summary>
    Private nodeClickingMode As Boolean
    ''' <summary>
    ''' Pixel positions indexed from 1 to wGetMap.NN, with element 0 unused. They are rebuilt on
    ''' every paint, so the hit test and the path arrows always use the positions shown on screen.
    ''' </summary>
    Private screenX() As Integer
    Private screenY() As Integer
    ''' <summary>
    ''' Set by Panel1_MouseDown to the index of the node hit, or to -1 when the press hits none.
    ''' Panel1_MouseUp reads it.
    ''' </summary>
    Private iNodeClicked As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "General Controls"

    Private Sub mFOpenProj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim OpenFileDialog1 As New OpenFileDialog
        OpenFileDialog1.DefaultExt = "*.*"
        OpenFileDialog1.ShowDialog()
    End Sub

    Private Sub MenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem21.Click
        Me.Close()
    End Sub


    Private Sub tbbNew_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs)
        Dim OpenFileDialog1 As New OpenFileDialog
        OpenFileDialog1.DefaultExt = "*.*"
        OpenFileDialog1.ShowDialog()
    End Sub


    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' The case numbers are positions in ToolBar1.Buttons as added in the designer. Reordering,
        ' adding or removing a button shifts every case below it.
        Select Case ToolBar1.Buttons.IndexOf(e.Button)
            Case 0 'new proj

            Case 1 'open job

            Case 2 'save
                Dim SaveFileDialog1 As New SaveFileDialog

                SaveFileDialog1.DefaultExt = "*.*"
                SaveFileDialog1.ShowDialog()
            Case 3 'open map
                OpenMapWrapper()
            Case 4 'path calculate
                ' ActSize is 1 after the start node and grows by one for each added leg. A value
                ' below 3 therefore means fewer than two legs have been picked.
                ' mItemSavePath_Click uses the same threshold.
                If wGetMap.ActSize < 3 Then
                    MsgBox("No path to save")
                Else
                    Dim saveFileDialog2 As New SaveFileDialog
                    saveFileDialog2.DefaultExt = "*.h"
                    saveFileDialog2.Filter = "Header File (*.h)|*.h|All files (*.*)|*.*"
                    saveFileDialog2.ShowDialog()
                    ' Cancelling the dialog leaves FileName empty, so nothing is written.
                    If saveFileDialog2.FileName = "" Then Exit Select
                    wGetMap.SavePathFile(saveFileDialog2.FileName)
                End If
            Case 5 'upload program
                wSystemComm.UploadJob()

            Case 6
                ' The upload runs only after a Yes. LockFunction can also disable this button
                ' after a map fails VerifyMap.
                If MsgBox("Uploading firmware can erase all the existing programing RCX. Still want to upload?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Select
                wSystemComm.UploadFirmware()

            Case 7  ' upload calibration
                wSystemComm.UploadCali()
            Case 8  ' help
                wHelp.OpenHelp()

        End Select

    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Dim uname, upwd, upwd2 As Object
        uname = InputBox("Enter User Name:", "User Settings")
        MsgBox("User Name does not exist would you like the create it?", MsgBoxStyle.OKCancel)
        upwd = InputBox("Enter Password:", "User Settings")
        upwd2 = InputBox("Re-Enter Password:", "User Settings")

    End Sub
#End Region

    ''' <summary>
    ''' Scales the map into the panel, then draws in layers: nodes with labels, edges, open marks,
    ''' blockages, both scales and finally the path. Later layers paint over earlier ones, so edge
    ''' lines cross over the node squares. The colours are blue for nodes and edges, green for open
    ''' marks and the path, and red for blockages.
    ''' </summary>
    Private Sub Panel1_Paint1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        Dim penLine1 As New Pen(Color.FromArgb(255, 0, 0, 0), 1)
        Dim penLine2 As New Pen(Color.FromArgb(255, 100, 100, 255), 1)
        Dim penLine3 As New Pen(Color.FromArgb(255, 0, 170, 0), 1)
        Dim penLine4 As New Pen(Color.FromArgb(255, 200, 0, 0), 1)
        Dim placeFamily As New FontFamily("Times New Roman")
        Dim fontString As New Font(placeFamily, 15, FontStyle.Bold, GraphicsUnit.Pixel)
        Dim brushNode As New SolidBrush(Color.FromArgb(255, 100, 100, 255))
        Dim brushWord As New SolidBrush(Color.FromArgb(255, 0, 0, 0))
        Dim brushArrow As New SolidBrush(Color.FromArgb(255, 0, 170, 0))
        Dim brushPath As New SolidBrush(Color.FromArgb(255, 255, 0, 0))
        Dim pointNum As New PointF(10, 10)
        Dim rectNode As New Rectangle

        Dim i, dx, dy As Integer

        ' check whether a map is loaded when redraw panel
        If stateMapLoaded = False Or wGetMap.NN = 0 Then
            ' Nothing is drawn until a map with nodes loads. Node clicking is only enabled after a
            ' load, so screenX is filled before any hit test.
            Exit Sub
        End If

        ' get range of graph
        Dim maxX, minX, maxY, minY As Double
        minX = wGetMap.Map(1).x
        maxX = wGetMap.Map(1).x
        minY = wGetMap.Map(1).y
        maxY = wGetMap.Map(1).y
        ' Node 1 seeds both the minimum and the maximum, so the ElseIf cannot miss a value.
        For i = 2 To wGetMap.NN
            If wGetMap.Map(i).x < minX Then
                minX = wGetMap.Map(i).x
            ElseIf wGetMap.Map(i).x > maxX Then
                maxX = wGetMap.Map(i).x
            End If
            If wGetMap.Map(i).y < minY Then
                minY = wGetMap.Map(i).y
            ElseIf wGetMap.Map(i).y > maxY Then
                maxY = wGetMap.Map(i).y
            End If
        Next
        ' calculate pixel for everything
        Dim offsetx, offsety As Integer
        Dim ratiox, ratioy As Double

        ' Here dx and dy hold the right and bottom pixel limits of the plot area, not differences.
        ' The path loop below reuses them as differences only after the scales are drawn.
        offsetx = 50
        dx = Panel1.Width - 60
        dy = Panel1.Height - 40
        offsety = 30

        ' A map whose nodes all share one x (or one y), including a single-node map, gives a zero
        ' span, whose ratio stays 0 so that the nodes line up at the left (or bottom) edge.
        ' With Panel1 at 848x416 the plot area runs x 50..788 and y 30..376; for x from
        ' 0 to 10, ratiox = 738 / 10 = 73.8 px per unit, and x = 5 lands at pixel 419.
        If maxX > minX Then ratiox = (dx - offsetx) / (maxX - minX)
        If maxY > minY Then ratioy = (dy - offsety) / (maxY - minY)

        ' The arrays are sized NN+1 so that indices 1 to NN fit.
        ReDim screenX(wGetMap.NN), screenY(wGetMap.NN)
        For i = 1 To wGetMap.NN
            screenX(i) = offsetx + CInt(Math.Round(ratiox * (wGetMap.Map(i).x - minX), 0))
            ' Screen y grows downward, so the scaled y is subtracted from dy. minY lands on the
            ' bottom limit and maxY on offsety. With dy = 376 and y from 0 to 10, ratioy = 346 /
            ' 10 = 34.6, and y = 5 lands at 376 - 173 = 203.
            screenY(i) = dy - CInt(Math.Round(ratioy * (wGetMap.Map(i).y - minY), 0))
        Next


        ' draw nodes and label
        For i = 1 To wGetMap.NN
            pointNum.X = screenX(i) + 2
            pointNum.Y = screenY(i) + 2
            ' Each node is a 10x10 square centred on its pixel, with its index printed 2 px below
            ' and to the right of the centre.
            e.Graphics.FillRectangle(brushNode, screenX(i) - 5, screenY(i) - 5, 10, 10)
            e.Graphics.DrawString(CStr(i), fontString, brushNode, pointNum)
        Next

        ' draw edges without blocks
        penLine2.Width = 5
        For i = 1 To wGetMap.NE
            ' Each edge is a 5 px line between the screen points of the two node indexes it holds.
            e.Graphics.DrawLine(penLine2, screenX(wGetMap.Edges(i).b), screenY(wGetMap.Edges(i).b), screenX(wGetMap.Edges(i).e), screenY(wGetMap.Edges(i).e))
        Next

        ' cover nodes that are opens with open marks
        rectNode.Width = 16
        rectNode.Height = 16
        ' The open marks are 16x16 outlines centred on the node, so they frame its 10x10 square.
        For i = 1 To wGetMap.NO
            rectNode.X = screenX(wGetMap.Opens(i)) - 8
            rectNode.Y = screenY(wGetMap.Opens(i)) - 8
            e.Graphics.DrawRectangle(penLine3, rectNode)
        Next

        'draw blockages
        rectNode.Width = 16
        rectNode.Height = 16
        Dim nodeB, nodeE As Integer, X2, Y2, edgeLen As Double
        Dim vecX, vecY, vecZ As Double
        ' A blockage is placed by moving from its edge's first node toward its second node by
        ' Blocks(i).d. The edge length includes z, but only x and y are plotted. For an edge from
        ' (0,0,0) to (3,0,4), the length is 5, and d = 2.5 gives X2 = 3/5 * 2.5 = 1.5. The point
        ' is then mapped with the same scale as the nodes.
        For i = 1 To wGetMap.NB
            nodeB = wGetMap.Edges(wGetMap.Blocks(i).e).b
            nodeE = wGetMap.Edges(wGetMap.Blocks(i).e).e
            vecX = wGetMap.Map(nodeE).x - wGetMap.Map(nodeB).x
            vecY = wGetMap.Map(nodeE).y - wGetMap.Map(nodeB).y
            vecZ = wGetMap.Map(nodeE).z - wGetMap.Map(nodeB).z
            edgeLen = Math.Sqrt(vecX * vecX + vecY * vecY + vecZ * vecZ)
            vecX = vecX / edgeLen
            vecY = vecY / edgeLen
            X2 = wGetMap.Map(nodeB).x + vecX * wGetMap.Blocks(i).d
            Y2 = wGetMap.Map(nodeB).y + vecY * wGetMap.Blocks(i).d
            rectNode.X = offsetx + CInt(Math.Round(ratiox * (X2 - minX), 0)) - 8
            rectNode.Y = dy - CInt(Math.Round(ratioy * (Y2 - minY), 0)) - 8
            ' A flag of 0 draws a red outline, and any other value fills the square red.
            ' Panel1_MouseUp sets the flag to 1 when the path runs along the blockage's edge.
            If wGetMap.BlockFlags(i) = 0 Then
                e.Graphics.DrawRectangle(penLine4, rectNode)
            Else
                e.Graphics.FillRectangle(brushPath, rectNode)
            End If
        Next


        ' calculate and draw scalers
        ' x-scaler
        rectNode.Y = dy + 20
        For i = 0 To 4
            X2 = minX + i * (maxX - minX) / 4
            rectNode.X = offsetx + CInt(Math.Round(ratiox * (X2 - minX), 0))
            e.Graphics.DrawLine(penLine1, rectNode.X, rectNode.Y, rectNode.X, rectNode.Y - 4)
            e.Graphics.DrawString(CStr(Math.Round(X2, 1)), fontString, brushWord, rectNode.X, rectNode.Y)
        Next
        ' The top tick sits at offsetx + ratiox * span = dx, so this axis line ends exactly at the
        ' last tick.
        e.Graphics.DrawLine(penLine1, offsetx, dy + 20, dx, dy + 20)

        ' y-scaler
        rectNode.X = offsetx - 46
        For i = 0 To 4
            Y2 = minY + i * (maxY - minY) / 4
            rectNode.Y = dy - CInt(Math.Round(ratioy * (Y2 - minY), 0))
            e.Graphics.DrawLine(penLine1, rectNode.X, rectNode.Y, rectNode.X + 4, rectNode.Y)
            e.Graphics.DrawString(CStr(Math.Round(Y2, 1)), fontString, brushWord, rectNode.X, rectNode.Y)
        Next
        e.Graphics.DrawLine(penLine1, offsetx - 46, offsety, offsetx - 46, dy)

        ' if path is not calculate, don't draw a path
        If wGetMap.iPathNodeSize < 1 Then
            Exit Sub
        End If

        ' draw the starting node
        e.Graphics.FillRectangle(brushArrow, screenX(wGetMap.iPathNode(1)) - 8, screenY(wGetMap.iPathNode(1)) - 8, 16, 16)

        ' For each leg, an arrowhead is drawn at the midpoint between the previous and the current
        ' node. The two strokes run back from the midpoint, so before rotation they point along
        ' +x. dispangle is 180/π, which turns a radian angle from GetAngle into the degrees
        ' RotateAt takes, and CInt rounds it to whole degrees.
        Dim directionMatrix As New Drawing2D.Matrix
        Dim dispangle As Double = 180 / Math.PI
        Dim drawangle As Integer
        penLine3.Width = 3
        For i = 2 To wGetMap.iPathNodeSize
            dx = screenX(wGetMap.iPathNode(i)) - screenX(wGetMap.iPathNode(i - 1))
            dy = screenY(wGetMap.iPathNode(i)) - screenY(wGetMap.iPathNode(i - 1))
            pointNum.X = screenX(wGetMap.iPathNode(i - 1)) + CInt(dx / 2)
            pointNum.Y = screenY(wGetMap.iPathNode(i - 1)) + CInt(dy / 2)
            drawangle = CInt(dispangle * wGetMap.GetAngle(dx, dy))
            directionMatrix.RotateAt(drawangle, pointNum)
            e.Graphics.Transform = directionMatrix
            e.Graphics.DrawLine(penLine3, pointNum.X, pointNum.Y, pointNum.X - 20, pointNum.Y - 8)
            e.Graphics.DrawLine(penLine3, pointNum.X, pointNum.Y, pointNum.X - 20, pointNum.Y + 8)
            ' RotateAt multiplies onto the existing matrix. Resetting it here keeps each leg's
            ' rotation from piling onto the last one and leaves the node squares unrotated.
            directionMatrix.Reset()
            e.Graphics.Transform = directionMatrix
            e.Graphics.FillRectangle(brushArrow, screenX(wGetMap.iPathNode(i)) - 5, screenY(wGetMap.iPathNode(i)) - 5, 10, 10)
        Next

        penLine3.Width = 1
    End Sub

#Region "Functions getting structure info"
    ''' <summary>
    ''' The starting state has no map and an empty path. Manual selection stays disabled until
    ''' OpenMapWrapper loads a map, and Back stays disabled until Panel1_MouseUp runs.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        stateMapLoaded = False
        nodeClickingMode = False
        wGetMap.iPathNodeSize = 0
        wGetMap.ActSize = 0
        btnSelectPathManually.Enabled = False
        mItemManualPathSel.Enabled = False
        btnBack.Enabled = False
        mItemBack.Enabled = False
        StatusBar1.Text = "no map is open"
    End Sub

    Private Sub Panel1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseDown
        ' this is to catch the initial click location, when mouse up and coordinates still match, a node is selected

        If nodeClickingMode = False Then
            Exit Sub
        End If


        Dim DX, DY, i As Integer
        ' A press counts as a hit when it is within 5 px of a node centre on both axes. Where hit
        ' boxes overlap, the lowest node index wins. For a node at (419,203), a press at (423,199)
        ' gives DX = 4 and DY = 4, which is a hit.
        For i = 1 To wGetMap.NN
            DX = Math.Abs(e.X - screenX(i))
            DY = Math.Abs(e.Y - screenY(i))
            If DX < 6 And DY < 6 Then
                iNodeClicked = i
                Exit Sub
            End If
        Next


        iNodeClicked = -1
    End Sub

    ''' <summary>
    ''' A non-empty VerifyData result stops the load. Otherwise ReadMap's message chooses the
    ''' outcome: empty means loaded, a leading "@" means loaded with a warning, and anything else is
    ''' an error. Each case after ReadMap redraws the panel and resets the path controls. VerifyMap
    ''' then decides whether firmware upload is locked.
    ''' </summary>
    Private Sub OpenMapWrapper()
        ' open a map file, and read it from disk

        Dim dataError As String

        Dim OpenFileDialog1 As New OpenFileDialog
        OpenFileDialog1.DefaultExt = "*.txt"
        OpenFileDialog1.Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
        OpenFileDialog1.ShowDialog()

        If OpenFileDialog1.FileName = "" Then Exit Sub
        ' This opens the chosen file and closes it straight away. A file that cannot be opened
        ' raises its exception here, before any reading starts.
        OpenFileDialog1.OpenFile().Close()

        ' Any non-empty result is reported as an error, and ReadMap is not called.
        dataError = wGetMap.VerifyData(OpenFileDialog1.FileName, 0)
        If dataError <> "" Then
            MsgBox("error when reading " + OpenFileDialog1.FileName + vbCr + "  " + dataError)
            OpenFileDialog1.Dispose()
            OpenFileDialog1 = Nothing
        Else

            Dim msg As String, MapVersionOK As Boolean
            msg = wGetMap.ReadMap(OpenFileDialog1.FileName)
            If msg = "" Then
                stateMapLoaded = True
                Me.Text = "Blockage REmover --" + OpenFileDialog1.FileName
                MapVersionOK = True
            ElseIf msg(0) <> "@" Then
                MsgBox("error when reading " + OpenFileDialog1.FileName + vbCr + "  " + msg)
                MapVersionOK = False

            Else
                msg = msg.Remove(0, 1)
                MsgBox("warning when opening " + OpenFileDialog1.FileName + vbCr + "  " + msg)
                stateMapLoaded = True
                Me.Text = "Blockage Remover --" + OpenFileDialog1.FileName
                MapVersionOK = True
            End If
            OpenFileDialog1.Dispose()
            OpenFileDialog1 = Nothing
            ' draw the map, if error occurs, trap it.
            Try
                ' Refresh repaints Panel1 right away through Panel1_Paint1, which draws the newly
                ' read map.
                Panel1.Refresh()
            Catch
                MsgBox("unknown error in drawing map")
            End Try
            btnClear.Enabled = False
            mItemClearPath.Enabled = False
            btnBack.Enabled = False
            mItemBack.Enabled = False
            ' Manual path selection becomes available only once a map has gone through ReadMap.
            btnSelectPathManually.Enabled = True
            mItemManualPathSel.Enabled = True
            txtPathNodeDisp.Text = ""
            txtActDisp.Text = ""

            'call validation process to lock functions
            If MapVersionOK Then
                Dim MapValidationMsg As String
                MapValidationMsg = wGetMap.VerifyMap()
                If MapValidationMsg <> "" Then
                    LockFunction(True)
                    MapValidationMsg = MapValidationMsg.Remove(0, 1)
                    MsgBox("Unusual attributes are found in the map, and the current version can not handle " + vbCr + "  " + MapValidationMsg)
                    StatusBar1.Text = "map is loaded, but the map is not fully supported by the current version"
                Else
                    LockFunction(False)
                    StatusBar1.Text = "map is loaded"
                End If
            Else
                StatusBar1.Text = "map is loaded, but the map is not fully supported by the current version"
            End If

        End If


    End Sub

    ''' <summary>
    ''' Appends iNodeClicked to the path. The first node must pass NodeToOpen, and each later node
    ''' must share an edge with the last one according to NodeToEdge. Act entries follow the path:
    ''' entry 1 is "&gt;", entry 2 is "F" or "f", and from entry 3 on each entry is getTurn of the
    ''' last three nodes, lowercased when the leg's edge holds a blockage. Back and Clear are
    ''' enabled and the panel is redrawn after every click, even a rejected one.
    ''' </summary>
    Private Sub Panel1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseUp
        If nodeClickingMode = False Then
            Exit Sub
        End If
        If iNodeClicked < 0 Then
            Exit Sub
        End If
        ' Once the path holds 200 nodes, further clicks are refused.
        If wGetMap.iPathNodeSize > 199 Then
            MsgBox("Path too long, cannot go further")

            Exit Sub
        End If
        If wGetMap.iPathNodeSize > 0 And wGetMap.NodeToEdge(wGetMap.iPathNode(wGetMap.iPathNodeSize), iNodeClicked) > 0 Then

            wGetMap.iPathNodeSize = wGetMap.iPathNodeSize + 1
            wGetMap.iPathNode(wGetMap.iPathNodeSize) = iNodeClicked
            txtPathNodeDisp.Text = txtPathNodeDisp.Text + ", " + CStr(iNodeClicked)

            Dim iBlock As Integer
            ' ActSize and iPathNodeSize move together. Both become 1 on the first node, rise
            ' together here, fall together in Back and go to 0 in Clear, so Act(k) belongs to the
            ' leg ending at iPathNode(k).
            wGetMap.ActSize = wGetMap.ActSize + 1

            If wGetMap.ActSize > 2 Then
                ' The edge of the new leg is looked up to find any blockage on it. For the path 4,
                ' 7, 9, the edge is the one from 7 to 9, and the action is getTurn(4, 7, 9).
                iBlock = wGetMap.FindBlock(wGetMap.NodeToEdge(wGetMap.iPathNode(wGetMap.iPathNodeSize - 1), wGetMap.iPathNode(wGetMap.iPathNodeSize)))

                If iBlock > 0 Then
                    ' the node is connected to a block which is being realized
                    wGetMap.Act(wGetMap.ActSize) = wGetMap.getTurn(wGetMap.iPathNode(wGetMap.iPathNodeSize - 2), wGetMap.iPathNode(wGetMap.iPathNodeSize - 1), wGetMap.iPathNode(wGetMap.iPathNodeSize))
                    ' A lowercase action marks a leg whose edge holds a blockage. BlockFlags(iBlock)
                    ' = 1 then shows that blockage filled on the map.
                    wGetMap.Act(wGetMap.ActSize) = wGetMap.Act(wGetMap.ActSize).ToLower()
                    txtActDisp.Text = txtActDisp.Text + ", " + wGetMap.Act(wGetMap.ActSize)
                    wGetMap.BlockFlags(iBlock) = 1
                Else
                    wGetMap.Act(wGetMap.ActSize) = wGetMap.getTurn(wGetMap.iPathNode(wGetMap.iPathNodeSize - 2), wGetMap.iPathNode(wGetMap.iPathNodeSize - 1), wGetMap.iPathNode(wGetMap.iPathNodeSize))
                    ' A "-" turn is still stored and shown. The user has to remove it with Back.
                    If wGetMap.Act(wGetMap.ActSize) = "-" Then
                        MsgBox("warning: invalid turn in an invalid map is selected," + vbCr + _
                        "         the current version of robot is not supporting this function," + vbCr + _
                        "         please press [Back] button and select the next node again")
                    End If
                    txtActDisp.Text = txtActDisp.Text + ", " + wGetMap.Act(wGetMap.ActSize)
                End If

            ElseIf wGetMap.ActSize = 2 Then
                ' The second node has no earlier leg to turn from, so its action is always
                ' forward: "F", or "f" when the first edge holds a blockage.
                iBlock = wGetMap.FindBlock(wGetMap.NodeToEdge(wGetMap.iPathNode(1), wGetMap.iPathNode(2)))

                If iBlock > 0 Then
                    ' the node is connected to a block which is being realized
                    wGetMap.Act(wGetMap.ActSize) = "f"
                    txtActDisp.Text = txtActDisp.Text + ", f"
                    wGetMap.BlockFlags(iBlock) = 1
                Else
                    wGetMap.Act(wGetMap.ActSize) = "F"
                    txtActDisp.Text = txtActDisp.Text + ", F"
                End If
            End If

        ElseIf wGetMap.iPathNodeSize = 0 And wGetMap.NodeToOpen(iNodeClicked) > 0 Then
            ' first node must be an open node
            wGetMap.iPathNodeSize = 1
            wGetMap.iPathNode(wGetMap.iPathNodeSize) = iNodeClicked
            txtPathNodeDisp.Text = CStr(iNodeClicked)
            wGetMap.ActSize = 1
            txtActDisp.Text = ">"

        ElseIf wGetMap.iPathNodeSize = 0 Then
            MsgBox("The first node should be an open")
        Else
            MsgBox("Next node must be a neighbor of last node")
        End If

        btnBack.Enabled = True
        mItemBack.Enabled = True
        btnClear.Enabled = True
        mItemClearPath.Enabled = True
        Panel1.Refresh()

    End Sub

    ''' <summary>
    ''' Passing True disables the firmware upload button.
    ''' </summary>
    Private Sub LockFunction(ByVal flag As Boolean)
        'locks function in the program such as unable to upload to robot etc if map is invalid
        If flag = False Then
            ' Passing False re-enables the button, so a later map that passes VerifyMap unlocks
            ' it.
            tbbUploadFirmware.Enabled = True

        Else
            tbbUploadFirmware.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Acts as a toggle: while picking nodes the button reads "OK", and pressing it again ends
    ''' selection. Disabling ToolBar1 blocks opening another map, saving and uploads while nodes are
    ''' being picked.
    ''' </summary>
    Private Sub btnSelectPathManually_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectPathManually.Click
        If nodeClickingMode = True Then
            nodeClickingMode = False
            TreeView1.Enabled = True
            ToolBar1.Enabled = True
            MenuItem14.Enabled = True
            btnSelectPathManually.Text = "Select Path Manually"
            mItemManualPathSel.Text = "Manual Path Select"
        Else
            nodeClickingMode = True
            TreeView1.Enabled = False
            ToolBar1.Enabled = False
            MenuItem14.Enabled = False
            btnSelectPathManually.Text = "OK"
            mItemManualPathSel.Text = "Path Select OK"
        End If

    End Sub

    ''' <summary>
    ''' Removes the last path node. First it clears the BlockFlags entry that FindBlockOrigin
    ''' returns for the last leg's edge, undoing what Panel1_MouseUp set through FindBlock. Both
    ''' counts then drop by one.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        If wGetMap.iPathNodeSize < 1 Then Exit Sub
        If wGetMap.iPathNodeSize > 1 Then
            Dim b As Integer
            b = wGetMap.FindBlockOrigin(wGetMap.NodeToEdge(wGetMap.iPathNode(wGetMap.iPathNodeSize - 1), wGetMap.iPathNode(wGetMap.iPathNodeSize)))
            If b > 0 Then
                wGetMap.BlockFlags(b) = 0
            End If
        End If
        wGetMap.ActSize = wGetMap.ActSize - 1
        wGetMap.iPathNodeSize = wGetMap.iPathNodeSize - 1

        If wGetMap.iPathNodeSize = 0 Then
            btnBack.Enabled = False
            mItemBack.Enabled = False
            btnClear.Enabled = False
            mItemClearPath.Enabled = False
            txtPathNodeDisp.Text = ""
            txtActDisp.Text = ""
            ' When the path becomes empty, both displays are cleared outright, and BlockFlags goes
            ' through initFlgArray with NB and 0, the same call Clear makes.
            wGetMap.initFlgArray(wGetMap.BlockFlags, wGetMap.NB, 0)


        Else
            ' Each display is cut back to just before its last comma, so "4, 7, 9" becomes "4, 7"
            ' and ">, F, l" becomes ">, F".
            txtPathNodeDisp.Text = txtPathNodeDisp.Text.Substring(0, txtPathNodeDisp.Text.LastIndexOf(","))
            txtActDisp.Text = txtActDisp.Text.Substring(0, txtActDisp.Text.LastIndexOf(","))

        End If
        Panel1.Refresh()
    End Sub

    ''' <summary>
    ''' After confirmation, empties the whole path and its block flags in one step. The loaded map
    ''' and nodeClickingMode are left as they are.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        If MsgBox("Are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        wGetMap.iPathNodeSize = 0
        wGetMap.ActSize = 0
        txtPathNodeDisp.Text = ""
        txtActDisp.Text = ""
        wGetMap.initFlgArray(wGetMap.BlockFlags, wGetMap.NB, 0)
        btnBack.Enabled = False
        mItemBack.Enabled = False
        btnClear.Enabled = False
        mItemClearPath.Enabled = False
        Panel1.Refresh()
    End Sub

    Private Sub mItemManualPathSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mItemManualPathSel.Click
        ' duplicate function to button above
        btnSelectPathManually_Click(Me, e)
    End Sub

    Private Sub mItemBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mItemBack.Click
        ' duplicate function to button above
        btnBack_Click(Me, e)
    End Sub
    Private Sub mItemClearPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mItemClearPath.Click
        ' duplicate function to button above
        btnClear_Click(Me, e)
    End Sub

    ''' <summary>
    ''' Same action as the toolbar's open map button.
    ''' </summary>
    Private Sub mItemOpenMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mItemOpenMap.Click
        OpenMapWrapper()
    End Sub


    ''' <summary>
    ''' Same check and save as the toolbar's path button.
    ''' </summary>
    Private Sub mItemSavePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mItemSavePath.Click
        If wGetMap.ActSize < 3 Then
            MsgBox("No path to save")
            Exit Sub
        End If
        Dim saveFileDialog2 As New SaveFileDialog
        saveFileDialog2.DefaultExt = "*.h"
        saveFileDialog2.Filter = "Header File (*.h)|*.h|All files (*.*)|*.*"
        saveFileDialog2.ShowDialog()
        If saveFileDialog2.FileName = "" Then Exit Sub
        wGetMap.SavePathFile(saveFileDialog2.FileName)

    End Sub

    Private Sub mItemUploadProg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mItemUploadProg.Click
        ' duplicate function to the toolbar's Upload Program button
        wSystemComm.UploadJob()
    End Sub

    ''' <summary>
    ''' Same action as the toolbar's help button.
    ''' </summary>
    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        wHelp.OpenHelp()
    End Sub

#End Region

End Class
