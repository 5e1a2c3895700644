' Stand-in for the DockPanelSuite theme packages, which no registry serves here: a plain theme
' that draws a pane's tabs and caption and the tabs of auto-hidden windows, and lays out the window
' they slide out in, so that documents and docked windows can be shown.
Imports System.Drawing.Drawing2D
Imports WeifenLuo.WinFormsUI.Docking

Namespace Jalribex.UI.Docking
    Public Class PlainTheme
        Inherits ThemeBase

        Public Sub New()
            Dim defaults As DockPanelExtender = New DockPanel().Theme.Extender
            With Extender
                .AutoHideStripFactory = New AutoHideStripFactory()
                .AutoHideWindowFactory = New AutoHideWindowFactory()
                .DockIndicatorFactory = defaults.DockIndicatorFactory
                .DockOutlineFactory = defaults.DockOutlineFactory
                .DockPaneFactory = defaults.DockPaneFactory
                .DockPaneSplitterControlFactory = defaults.DockPaneSplitterControlFactory
                .DockWindowFactory = defaults.DockWindowFactory
                .FloatWindowFactory = defaults.FloatWindowFactory
                .PaneIndicatorFactory = defaults.PaneIndicatorFactory
                .PanelIndicatorFactory = defaults.PanelIndicatorFactory
                .WindowSplitterControlFactory = defaults.WindowSplitterControlFactory
                .DockPaneStripFactory = New StripFactory()
                .DockPaneCaptionFactory = New CaptionFactory()
            End With
        End Sub

        Private Class StripFactory
            Implements DockPanelExtender.IDockPaneStripFactory
            Public Function CreateDockPaneStrip(ByVal pane As DockPane) As DockPaneStripBase Implements DockPanelExtender.IDockPaneStripFactory.CreateDockPaneStrip
                Return New PlainStrip(pane)
            End Function
        End Class

        Private Class CaptionFactory
            Implements DockPanelExtender.IDockPaneCaptionFactory
            Public Function CreateDockPaneCaption(ByVal pane As DockPane) As DockPaneCaptionBase Implements DockPanelExtender.IDockPaneCaptionFactory.CreateDockPaneCaption
                Return New PlainCaption(pane)
            End Function
        End Class

        Private Class AutoHideStripFactory
            Implements DockPanelExtender.IAutoHideStripFactory
            Public Function CreateAutoHideStrip(ByVal panel As DockPanel) As AutoHideStripBase Implements DockPanelExtender.IAutoHideStripFactory.CreateAutoHideStrip
                Return New PlainAutoHideStrip(panel)
            End Function
        End Class

        Private Class AutoHideWindowFactory
            Implements DockPanelExtender.IAutoHideWindowFactory
            Public Function CreateAutoHideWindow(ByVal panel As DockPanel) As DockPanel.AutoHideWindowControl Implements DockPanelExtender.IAutoHideWindowFactory.CreateAutoHideWindow
                Return New PlainAutoHideWindow(panel)
            End Function
        End Class

        ''' <summary>
        ''' The window an auto-hidden content slides out in. The package's own lays out none of
        ''' its panes, which stay 1 pixel wide; here the active pane fills the displaying part.
        ''' </summary>
        Private Class PlainAutoHideWindow
            Inherits DockPanel.AutoHideWindowControl

            Public Sub New(ByVal panel As DockPanel)
                MyBase.New(panel)
            End Sub

            Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
                For Each pane As Control In Controls
                    If TypeOf pane Is DockPane Then pane.Bounds = If(pane Is ActivePane, DisplayingRectangle, Rectangle.Empty)
                Next
                MyBase.OnLayout(levent)
            End Sub
        End Class

        ''' <summary>
        ''' The tabs of auto-hidden windows along the panel's edges. The strip spans the whole
        ''' panel; Mono draws no control region, so it stays behind the docked windows.
        ''' </summary>
        Private Class PlainAutoHideStrip
            Inherits AutoHideStripBase

            Public Sub New(ByVal panel As DockPanel)
                MyBase.New(panel)
            End Sub

            Protected Overrides Function MeasureHeight() As Integer
                Return Font.Height + 8
            End Function

            Private Iterator Function TabRectangles() As IEnumerable(Of KeyValuePair(Of Tab, Rectangle))
                Dim h As Integer = MeasureHeight()
                For Each side As DockState In New DockState() {DockState.DockBottomAutoHide, DockState.DockTopAutoHide, DockState.DockLeftAutoHide, DockState.DockRightAutoHide}
                    Dim horizontal As Boolean = side = DockState.DockBottomAutoHide OrElse side = DockState.DockTopAutoHide
                    Dim offset As Integer = If(horizontal, h, 0)
                    For Each pane As Pane In GetPanes(side)
                        For Each autoHideTab As Tab In pane.AutoHideTabs
                            Dim length As Integer = TextRenderer.MeasureText(autoHideTab.Content.DockHandler.TabText, Font).Width + 16
                            Dim bounds As Rectangle
                            Select Case side
                                Case DockState.DockBottomAutoHide : bounds = New Rectangle(offset, Height - h, length, h)
                                Case DockState.DockTopAutoHide : bounds = New Rectangle(offset, 0, length, h)
                                Case DockState.DockLeftAutoHide : bounds = New Rectangle(0, offset + h, h, length)
                                Case Else : bounds = New Rectangle(Width - h, offset + h, h, length)
                            End Select
                            Yield New KeyValuePair(Of Tab, Rectangle)(autoHideTab, bounds)
                            offset += length
                        Next
                    Next
                Next
            End Function

            Protected Overrides Function GetTabBounds(ByVal tab As Tab) As Rectangle
                For Each entry As KeyValuePair(Of Tab, Rectangle) In TabRectangles()
                    If entry.Key Is tab Then Return entry.Value
                Next
                Return Rectangle.Empty
            End Function

            Protected Overrides Function HitTest(ByVal point As Point) As IDockContent
                For Each entry As KeyValuePair(Of Tab, Rectangle) In TabRectangles()
                    If entry.Value.Contains(point) Then Return entry.Key.Content
                Next
                Return Nothing
            End Function

            Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
                MyBase.OnLayout(levent)
                SendToBack()
            End Sub

            Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
                e.Graphics.Clear(SystemColors.Control)
                For Each entry As KeyValuePair(Of Tab, Rectangle) In TabRectangles()
                    e.Graphics.DrawRectangle(SystemPens.ControlDark, entry.Value.X, entry.Value.Y, entry.Value.Width - 1, entry.Value.Height - 1)
                    TextRenderer.DrawText(e.Graphics, entry.Key.Content.DockHandler.TabText, Font, entry.Value, SystemColors.ControlText)
                Next
            End Sub
        End Class

        ''' <summary>
        ''' One tab per content, side by side, each as wide as its TabText; the active one is bold.
        ''' </summary>
        Private Class PlainStrip
            Inherits DockPaneStripBase

            Public Sub New(ByVal pane As DockPane)
                MyBase.New(pane)
            End Sub

            Protected Overrides Function MeasureHeight() As Integer
                Return Font.Height + 8
            End Function

            ''' <summary>
            ''' Left empty, so nothing is scrolled or listed when tabs outrun the strip. The
            ''' packaged themes' strips bring the active tab into view or offer the hidden ones in a
            ''' list, but here tabs past the right edge stay out of sight.
            ''' </summary>
            Protected Overrides Sub EnsureTabVisible(ByVal content As IDockContent)
            End Sub

            Private Function TabRectangle(ByVal index As Integer) As Rectangle
                Dim left As Integer = 0
                For i As Integer = 0 To index
                    Dim width As Integer = TextRenderer.MeasureText(Tabs(i).Content.DockHandler.TabText, Font).Width + 16
                    If i = index Then Return New Rectangle(left, 0, width, Height)
                    left += width
                Next
                Return Rectangle.Empty
            End Function

            Protected Overrides Function GetTabBounds(ByVal tab As Tab) As Rectangle
                Return TabRectangle(Tabs.IndexOf(tab))
            End Function

            Public Overrides Function GetOutline(ByVal index As Integer) As GraphicsPath
                Dim path As New GraphicsPath()
                path.AddRectangle(RectangleToScreen(TabRectangle(index)))
                Return path
            End Function

            Protected Overrides Function HitTest(ByVal point As Point) As Integer
                For i As Integer = 0 To Tabs.Count - 1
                    If TabRectangle(i).Contains(point) Then Return i
                Next
                Return -1
            End Function

            Protected Overrides Sub OnRefreshChanges()
                Invalidate()
            End Sub

            ''' <summary>
            ''' Only a frame, a fill for the active tab and the text are drawn. The packaged themes'
            ''' document tabs also carry a close button, which these tabs lack.
            ''' </summary>
            Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
                e.Graphics.Clear(SystemColors.Control)
                For i As Integer = 0 To Tabs.Count - 1
                    Dim content As IDockContent = Tabs(i).Content
                    Dim bounds As Rectangle = TabRectangle(i)
                    Dim active As Boolean = content Is DockPane.ActiveContent
                    If active Then e.Graphics.FillRectangle(SystemBrushes.Window, bounds)
                    e.Graphics.DrawRectangle(SystemPens.ControlDark, bounds.X, bounds.Y, bounds.Width - 1, bounds.Height - 1)
                    Using f As New Font(Font, If(active, FontStyle.Bold, FontStyle.Regular))
                        TextRenderer.DrawText(e.Graphics, content.DockHandler.TabText, f, bounds, SystemColors.ControlText)
                    End Using
                Next
            End Sub
        End Class

        ''' <summary>
        ''' The pane's CaptionText on a plain bar.
        ''' </summary>
        Private Class PlainCaption
            Inherits DockPaneCaptionBase

            Public Sub New(ByVal pane As DockPane)
                MyBase.New(pane)
            End Sub

            Protected Overrides Function MeasureHeight() As Integer
                Return Font.Height + 6
            End Function

            Protected Overrides Sub OnRefreshChanges()
                Invalidate()
            End Sub

            ''' <summary>
            ''' The caption draws its text and nothing else. The packaged themes' captions also hold
            ''' close and auto-hide buttons, so a docked window shown here cannot be closed or
            ''' pinned from its caption.
            ''' </summary>
            Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
                e.Graphics.Clear(If(DockPane.IsActivated, SystemColors.ActiveCaption, SystemColors.InactiveCaption))
                TextRenderer.DrawText(e.Graphics, DockPane.CaptionText, Font, ClientRectangle, SystemColors.ActiveCaptionText, TextFormatFlags.VerticalCenter)
            End Sub
        End Class
    End Class
End Namespace
