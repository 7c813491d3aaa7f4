Imports Microsoft.Office.Tools

''' <summary>
''' Manages collapsing and expanding a Custom Task Pane.
''' A collapse toggle sits on the pane's own title band. Collapsing hides
''' the visible body controls, remembers them in the <c>Hidden</c> list and
''' shows a narrow rail. Expanding hides the rail and shows them again.
''' </summary>
Public Module PaneChrome

    ' =====================================================================
    '  Adjusting flag: suppresses the width save while resizing
    ' =====================================================================
    ''' <summary>
    ''' True while a task pane is being collapsed or expanded by code.
    ''' The width the docked pane reports during that resize is transient,
    ''' so it must not be saved.
    ''' </summary>
    Private _adjusting As Boolean = False
    ''' <summary>
    ''' Read by width-save code so it can skip the transient widths reported during a collapse or
    ''' expand.
    ''' </summary>
    Public ReadOnly Property IsAdjusting() As Boolean
        Get
            Return _adjusting
        End Get
    End Property

    ''' <summary>
    ''' Returns True when a save of the pane width must be skipped: while a
    ''' pane is being adjusted, or when the given host owns a collapse toggle
    ''' whose pane is collapsed.
    ''' </summary>
    Public Function SuppressSave(host As Windows.Forms.Control) As Boolean
        ' Checked first, so every resize made from Toggle_Click is skipped whichever host is
        ' passed.
        If _adjusting Then Return True
        If host Is Nothing Then Return False
        Try
            ' Only direct children are searched, where Attach places the toggle; its Tag carries
            ' the PaneState.
            Dim found = host.Controls.Find(ToggleName, False)
            If found Is Nothing OrElse found.Length = 0 Then Return False
            Dim st = TryCast(found(0).Tag, PaneState)
            If st Is Nothing Then Return False
            Return st.Collapsed
        Catch
            Return False
        End Try
    End Function

    ' =====================================================================
    '  Layout constants
    ' =====================================================================
    Private Const ToggleName As String = "PaneChromeToggle"
    Private Const DockLeft As Integer = 0                  'TaskPaneDockPosition.msoCTPDockPositionLeft
    Private Const DockRight As Integer = 2                 'TaskPaneDockPosition.msoCTPDockPositionRight
    ''' <summary>
    ''' The host may refuse a width this small and apply a larger one, so the collapsed width is
    ''' read back rather than assumed.
    ''' </summary>
    Private Const CollapseRequest As Integer = 34          ' ask the host to shrink; it constrains up
    ''' <summary>
    ''' Widths under this are never stored as the expanded width. Collapsing at 350 stores 350,
    ''' while collapsing at 80 keeps the earlier value.
    ''' </summary>
    Private Const MinUsefulExpanded As Integer = 120       ' below this a real value was snapped down
    Private Const FallbackExpanded As Integer = 400        ' used when no useful expanded width is known

    ' The toggle: a small dark-green chevron button on the pane's title band.
    Private Const BtnW As Integer = 26
    Private Const BtnH As Integer = 26
    Private Const BtnX As Integer = 2
    Private Const BtnY As Integer = 17

    ' Narrow rail that fills the pane once collapsed.
    Private Const RailName As String = "PaneChromeRail"
    Private Const RailChevronTop As Integer = 10
    Private Const RailTitleGap As Integer = 14   ' horizontal inset of the rule
    Private Const RailChevronBox As Integer = 30    ' size of the chevron box
    Private Const RailTitlePt As Single = 15      ' rotated bold title size
    ' One dark-green for button and rail; hover lifts to DarkGreenHot.
    Private ReadOnly DarkGreen As Color = Color.FromArgb(0, 64, 0)
    Private ReadOnly DarkGreenHot As Color = Color.FromArgb(0, 92, 0)

    ' ---- Per-pane state ------------------------------------------------------
    ''' <summary>Per-pane toggle state.</summary>
    Private Class PaneState
        Public Pane As CustomTaskPane
        Public Btn As Windows.Forms.Button
        Public Tip As Windows.Forms.ToolTip
        Public ExpandedWidth As Integer
        Public Collapsed As Boolean
        ' Every control the collapse hid, shown again on expand.
        Public Hidden As New List(Of Windows.Forms.Control)
        ' The narrow rail panel shown while collapsed.
        Public Rail As Windows.Forms.Panel
        Public Title As String = ""
        ' True while the toggle button is hovered; drives its paint tone.
        Public BtnHot As Boolean = False
    End Class

    ''' <summary>
    ''' Rail panel, double-buffered and redrawn on resize.
    ''' </summary>
    Private Class RailPanel
        Inherits Windows.Forms.Panel
        Public Sub New()
            Me.DoubleBuffered = True
            Me.ResizeRedraw = True
        End Sub
    End Class

    ''' <summary>
    ''' Add the toggle button and the rail to <paramref name="pane"/>.
    ''' Idempotent: safe to call more than once.
    ''' </summary>
    Public Sub Attach(pane As CustomTaskPane)
        If pane Is Nothing Then Return
        Dim host As Windows.Forms.Control = Nothing
        Try
            host = pane.Control
        Catch
            Return
        End Try
        ' The toggle's name is the marker for an attached pane, so a second call adds no second
        ' toggle or rail.
        If host Is Nothing OrElse host.Controls.ContainsKey(ToggleName) Then Return

        Dim st As New PaneState()
        st.Pane = pane
        st.Collapsed = False
        Try
            st.ExpandedWidth = pane.Width
        Catch
            ' A width of 0 is under MinUsefulExpanded, so the first expand then uses
            ' FallbackExpanded (400).
            st.ExpandedWidth = 0
        End Try

        ' Toggle, parented onto the task pane host and anchored Top|Left.
        Dim btn As New Windows.Forms.Button()
        btn.Name = ToggleName
        btn.Size = New Drawing.Size(BtnW, BtnH)
        btn.Location = New Drawing.Point(BtnX, BtnY)
        btn.Anchor = Windows.Forms.AnchorStyles.Top Or Windows.Forms.AnchorStyles.Left
        btn.FlatStyle = Windows.Forms.FlatStyle.Flat
        btn.FlatAppearance.BorderSize = 0
        btn.BackColor = DarkGreen
        btn.ForeColor = Color.White
        btn.Cursor = Windows.Forms.Cursors.Hand
        btn.TabStop = False
        btn.UseVisualStyleBackColor = False
        btn.Text = GlyphFor(DockOf(pane), False)
        ' Every handler finds its PaneState through this Tag, and SuppressSave reads it too.
        btn.Tag = st
        st.Btn = btn
        ' Owner-draw the button body in the flat dark-green tone with a
        ' drawn chevron; hovering lifts it to DarkGreenHot.
        AddHandler btn.Paint, AddressOf Btn_Paint
        AddHandler btn.MouseEnter, AddressOf Btn_MouseEnter
        AddHandler btn.MouseLeave, AddressOf Btn_MouseLeave
        Dim tip As New Windows.Forms.ToolTip()
        tip.SetToolTip(btn, LocalizationService.T("Collapse the pane"))
        st.Tip = tip
        AddHandler btn.Click, AddressOf Toggle_Click
        host.Controls.Add(btn)
        ' Place it relative to the pane's title band.
        SitOnTitleBar(host, btn)

        ' The pane's title text is drawn vertically on the collapsed rail.
        st.Title = TitleTextOf(host)

        ' Build the rail now; it stays hidden until the pane collapses.
        BuildRail(st, host)
    End Sub

    ' =====================================================================
    '  Toggle click
    ' =====================================================================
    Private Sub Toggle_Click(sender As Object, e As EventArgs)
        Dim btn = TryCast(sender, Windows.Forms.Button)
        If btn Is Nothing Then Return
        Dim st = TryCast(btn.Tag, PaneState)
        If st Is Nothing OrElse st.Pane Is Nothing Then Return
        Dim pane = st.Pane
        Dim dock = DockOf(pane)
        ' Only left and right docks can collapse; otherwise the toggle is inert.
        If dock <> DockLeft AndAlso dock <> DockRight Then Return

        ' Set before the first width change and cleared in Finally, so a failure part way through
        ' still lets later width saves run.
        _adjusting = True
        Try
            If st.Collapsed Then
                ' Expand: hide the rail first, restore the width, then show
                ' the hidden content again.
                HideRail(st)
                Dim target As Integer = st.ExpandedWidth
                ' A width that was never useful, or was never read, gives 400 instead.
                If target < MinUsefulExpanded Then target = FallbackExpanded
                pane.Width = target
                st.Collapsed = False
                Dim w = pane.Width
                ShowContent(st)
            Else
                ' Collapse: remember the current width as the expanded width,
                ' request the small width, hide the content and show the rail.
                Dim cur As Integer = pane.Width
                ' Read before the width is shrunk; a value under 120 leaves the stored width
                ' alone.
                If cur >= MinUsefulExpanded Then st.ExpandedWidth = cur
                pane.Width = CollapseRequest
                st.Collapsed = True
                Dim legible = pane.Width
                ' The content is hidden before the rail is shown, so the rail itself is never
                ' recorded in Hidden.
                HideContent(st)
                ShowRail(st)
            End If
        Catch ex As Exception
        Finally
            _adjusting = False
        End Try

        st.Btn.Text = GlyphFor(dock, False)
        If st.Tip IsNot Nothing Then
            st.Tip.SetToolTip(st.Btn, LocalizationService.T("Collapse the pane"))
        End If
        ' Only re-place on the title band while expanded.

        If Not st.Collapsed Then
            Dim host = HostOf(st.Pane)
            If host IsNot Nothing Then
                SitOnTitleBar(host, st.Btn)
            End If
        End If
    End Sub

    ' =====================================================================
    '  Hide / show the whole body except the rail
    ' =====================================================================
    Private Sub HideContent(st As PaneState)
        ' Only the latest collapse is recorded. A control that was already invisible is not added,
        ' so an expand leaves it hidden.
        st.Hidden.Clear()
        Dim host = HostOf(st.Pane)
        If host IsNot Nothing Then
            ' The toggle is a child of the host too, so it is hidden here; clicking the rail is
            ' the way back.
            For Each c As Windows.Forms.Control In host.Controls
                ' Don't hide the rail itself
                If c Is st.Rail Then Continue For
                If c.Visible Then
                    st.Hidden.Add(c)
                    c.Visible = False
                End If
            Next
        End If
    End Sub
    Private Sub ShowContent(st As PaneState)
        For Each c In st.Hidden
            ' Each control is shown on its own, so one that throws does not keep the others
            ' hidden.
            Try
                c.Visible = True
            Catch
            End Try
        Next
        st.Hidden.Clear()
    End Sub

    ' =====================================================================
    '  The narrow rail: chevron + vertical title
    ' =====================================================================
    ''' <summary>
    ''' Create the collapsed rail panel and parent it to the task pane host.
    ''' The panel is created once, hidden, and shown/hidden in place.
    ''' </summary>
    Private Sub BuildRail(st As PaneState, host As Windows.Forms.Control)
        If st.Rail IsNot Nothing Then Return
        Dim rail As New RailPanel()
        rail.Name = RailName
        rail.BackColor = DarkGreen
        rail.Cursor = Windows.Forms.Cursors.Hand
        rail.Visible = False
        rail.TabStop = False
        ' With Fill docking, the BringToFront in ShowRail puts the rail over the whole host.
        rail.Dock = DockStyle.Fill
        rail.Tag = st
        ' Paint the chevron, the inset rule and the vertical title on top of
        ' the plain backcolor.
        AddHandler rail.Paint, AddressOf Rail_Paint
        AddHandler rail.Click, AddressOf Rail_Click
        AddHandler rail.MouseEnter, AddressOf Rail_MouseEnter
        AddHandler rail.MouseLeave, AddressOf Rail_MouseLeave
        host.Controls.Add(rail)
        st.Rail = rail
    End Sub

    Private Sub ShowRail(st As PaneState)
        Dim host = HostOf(st.Pane)
        If host Is Nothing Then Return
        If st.Rail Is Nothing Then BuildRail(st, host)
        If st.Rail Is Nothing Then Return
        ' Clears any hover tone left from the click that last hid the rail.
        st.Rail.BackColor = DarkGreen
        st.Rail.Visible = True
        st.Rail.BringToFront()
        ' The chevron and title exist only in Rail_Paint, so a repaint is forced when the rail
        ' appears.
        st.Rail.Invalidate()
    End Sub

    Private Sub HideRail(st As PaneState)
        If st.Rail Is Nothing Then Return
        st.Rail.Visible = False
    End Sub

    ''' <summary>
    ''' Draw a double chevron inside box; pointLeft selects the
    ''' left-pointing glyph, otherwise it points right.
    ''' </summary>
    Private Sub DrawDoubleChevron(g As Drawing.Graphics,
                                  box As Drawing.RectangleF,
                                  pointLeft As Boolean,
                                  col As Color, thickness As Single)
        Dim cx As Single = box.X + box.Width / 2     ' horizontal midline
        Dim cy As Single = box.Y + box.Height / 2    ' vertical midline
        ' For a 30-pixel box, h = 10.2, w = 6.324 and sp = 10.75, so the chevrons are centred at
        ' cx - 5.38 and cx + 5.38.
        Dim h As Single = box.Height * 0.34F         ' half-height of each chevron
        Dim w As Single = h * 0.62F                  ' half-width of each chevron
        Dim sp As Single = w * 1.7F                  ' distance between the two chevrons
        ' Mirror factor: -1 points left, 1 points right
        Dim m As Single = 1
        If pointLeft Then m = -1
        ' Two chevrons, placed symmetrically around cx.
        Using pen As New Drawing.Pen(col, thickness)
            pen.StartCap = Drawing.Drawing2D.LineCap.Round
            pen.EndCap = Drawing.Drawing2D.LineCap.Round
            pen.LineJoin = Drawing.Drawing2D.LineJoin.Round
            For shift As Integer = 0 To 1
                ' shift 0 and 1 give offsets of -sp/2 and +sp/2, and m mirrors them for the
                ' left-pointing glyph.
                Dim offset As Single = (CSng(shift) - 0.5F) * sp * m
                Dim xOuter As Single = cx + offset + w * m   ' tip
                Dim xNear As Single = cx + offset - w * m    ' ends of both arms
                Dim outer As Drawing.PointF() = {New Drawing.PointF(xNear, cy - h),
                                                 New Drawing.PointF(xOuter, cy),
                                                 New Drawing.PointF(xNear, cy + h)}
                g.DrawLines(pen, outer)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Paint the toggle button: a flat DarkGreen/DarkGreenHot fill with a
    ''' white double chevron in the direction of the glyph.
    ''' </summary>
    Private Sub Btn_Paint(sender As Object, e As PaintEventArgs)
        Dim btn = TryCast(sender, Windows.Forms.Button)
        If btn Is Nothing Then Return
        Dim st = TryCast(btn.Tag, PaneState)
        If st Is Nothing Then Return
        Dim g = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        ' Flat one-tone fill, identical to the rail.
        Dim fill = DarkGreen
        If st.BtnHot Then fill = DarkGreenHot
        Using br As New SolidBrush(fill)
            g.FillRectangle(br, btn.ClientRectangle)
        End Using
        ' The button always takes the glyph for the expanded state.
        Dim pointLeft As Boolean = GlyphFor(DockOf(st.Pane), False) = "«"
        DrawDoubleChevron(g, New RectangleF(0, 0, btn.Width, btn.Height), pointLeft, Color.White, 1.9F)
    End Sub

    Private Sub Btn_MouseEnter(sender As Object, e As EventArgs)
        Dim btn = TryCast(sender, Windows.Forms.Button)
        If btn Is Nothing Then Return
        Dim st = TryCast(btn.Tag, PaneState)
        If st Is Nothing Then Return
        st.BtnHot = True : btn.Invalidate()
    End Sub
    Private Sub Btn_MouseLeave(sender As Object, e As EventArgs)
        Dim btn = TryCast(sender, Windows.Forms.Button)
        If btn Is Nothing Then Return
        Dim st = TryCast(btn.Tag, PaneState)
        If st Is Nothing Then Return
        st.BtnHot = False
        btn.Invalidate()
    End Sub

    ''' <summary>Clicking the rail toggles the pane the same as the
    ''' button, which is hidden while collapsed.</summary>
    Private Sub Rail_Click(sender As Object, e As EventArgs)
        Dim rail = TryCast(sender, Windows.Forms.Panel)
        If rail Is Nothing Then Return
        Dim st = TryCast(rail.Tag, PaneState)
        If st Is Nothing Then Return
        ' Routed through the button so both click paths share one Toggle_Click.
        Toggle_Click(st.Btn, EventArgs.Empty)
    End Sub

    Private Sub Rail_MouseEnter(sender As Object, e As EventArgs)
        Dim rail = TryCast(sender, Windows.Forms.Panel)
        If rail Is Nothing Then Return
        rail.BackColor = DarkGreenHot
    End Sub
    Private Sub Rail_MouseLeave(sender As Object, e As EventArgs)
        Dim rail = TryCast(sender, Windows.Forms.Panel)
        If rail Is Nothing Then Return
        rail.BackColor = DarkGreen
    End Sub

    ''' <summary>
    ''' Paint the collapsed rail: a white double chevron at the top, an inset
    ''' rule below it, and the pane's title in bold, rotated 90° and centred.
    ''' Every part is derived from the rail's own size.
    ''' </summary>
    Private Sub Rail_Paint(sender As Object, e As PaintEventArgs)
        Dim rail = TryCast(sender, Windows.Forms.Panel)
        If rail Is Nothing Then Return
        Dim st = TryCast(rail.Tag, PaneState)
        If st Is Nothing Then Return
        Dim g = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit

        ' The fill is the backcolor; draw the chevron, the inset rule and the
        ' rotated title.
        Dim pointLeft As Boolean = GlyphFor(DockOf(st.Pane), True) = "«"
        ' The rule is drawn at y = 47, below the chevron box, which ends at RailChevronTop + 30 =
        ' 40.
        Dim ruleY As Integer = 54
        Using whiteBrush As New SolidBrush(Color.White)
            DrawDoubleChevron(g,
                              New RectangleF((rail.Width - 30) / 2, RailChevronTop, 30, 30),
                              pointLeft, Color.White, 2.2F)

            ' The inset rule: a translucent white one-pixel line.
            Using ruleBrush As New Drawing.Pen(Color.FromArgb(90, 255, 255, 255))
                ' The rule keeps a 14-pixel inset from each edge, so on a very narrow rail it is
                ' only a few pixels long.
                g.DrawLine(ruleBrush, RailTitleGap, ruleY - 7, rail.Width - RailTitleGap, ruleY - 7)
            End Using

            ' The rotated title, centred on the rail, white bold on dark green.
            If Not String.IsNullOrEmpty(st.Title) Then
                Using f As New Drawing.Font("Trebuchet MS", RailTitlePt, FontStyle.Bold)
                    Dim savedState = g.Save()
                    Try
                        ' The origin is moved to the rail centre before rotating, so centre
                        ' alignment at (0, 0) centres the title on the rail. The 90° turn makes it
                        ' read top to bottom.
                        g.TranslateTransform(rail.Width / 2, rail.Height / 2)
                        g.RotateTransform(90)
                        Dim fmt As New StringFormat()
                        fmt.Alignment = StringAlignment.Center
                        fmt.LineAlignment = StringAlignment.Center
                        ' The title stays on one line; the rail is too narrow for it to wrap.
                        fmt.FormatFlags = StringFormatFlags.NoWrap
                        g.DrawString(st.Title, f, whiteBrush, 0, 0, fmt)
                        fmt.Dispose()
                    Finally
                        ' Restoring the state undoes the translate and rotate for any later
                        ' drawing in this paint.
                        g.Restore(savedState)
                    End Try
                End Using
            End If
        End Using
    End Sub

    ' =====================================================================
    '  Title-band helpers
    ' =====================================================================
    Private Const TitleBarName As String = "Label3"   ' the title band at the pane top
    ''' <summary>
    ''' Place the toggle relative to the pane's title band. When the band is
    ''' found, the toggle and then the band are sent to the back of the
    ''' z-order. Otherwise the toggle is brought near the front.
    ''' </summary>
    Private Sub SitOnTitleBar(host As Windows.Forms.Control, btn As Windows.Forms.Control)
        Try
            Dim band = host.Controls.Find(TitleBarName, False)
            If band IsNot Nothing AndAlso band.Length > 0 Then
                ' After both calls the band is the back-most child, with the toggle directly in
                ' front of it.
                btn.SendToBack()
                band(0).SendToBack()
                Return
            End If
        Catch ex As Exception
        End Try
        ' Fallback (no title band found): keep the toggle on top of the body.
        Try
            ' Bringing the toggle to the front and then moving it to index 1 leaves exactly one
            ' control in front of it.
            btn.BringToFront()
            If host.Controls.Count > 1 Then
                host.Controls.SetChildIndex(btn, 1)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>The pane's title text from the title band label;
    ''' "" if absent so the rail draws no title.</summary>
    Private Function TitleTextOf(host As Windows.Forms.Control) As String
        Dim lbl = host.Controls.Find(TitleBarName, False)
        If lbl IsNot Nothing AndAlso lbl.Length > 0 Then
            Dim t = lbl(0).Text
            If Not String.IsNullOrEmpty(t) Then Return t.Trim()
        End If
        Return ""
    End Function


    Private Function HostOf(pane As CustomTaskPane) As Windows.Forms.Control
        Try
            ' Any failure reading the pane gives Nothing, and every caller checks for that.
            Return pane.Control
        Catch
            Return Nothing
        End Try
    End Function
    Private Function DockOf(pane As CustomTaskPane) As Integer
        Try
            Return pane.DockPosition
        Catch
            ' A failed read reports 0, the same value as DockLeft.
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' The chevron glyph for a dock and state: on a right dock the collapsed
    ''' state points left; on any other dock the expanded state points left.
    ''' </summary>
    Private Function GlyphFor(dock As Integer, collapsed As Boolean) As String
        ' AndAlso binds tighter than OrElse. A right dock gives « when collapsed and » when
        ' expanded; any other dock gives the reverse.
        Return If(dock = DockRight AndAlso collapsed OrElse dock <> DockRight AndAlso Not collapsed,
                  "«", "»")
    End Function
End Module
