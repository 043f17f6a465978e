' Stand-in for RadarSoft's OLAP library (not the real product): the chart's working part. It takes the cube through
' Cube, keeps the layout frmMain reads and writes, and draws the aggregated figures as plain bars. Written from its callers.
Imports System.ComponentModel
Imports RadarSoft.Common
Imports RadarSoft.WinForms.Desktop

Namespace RadarSoft.WinForms.GridChart

    Partial Public Class TOLAPChart
        Inherits TOLAPPivotControl

        Private ReadOnly _View As New TBarView With {.Dock = DockStyle.Fill}

        Public Sub New()
            AddView(_View)
        End Sub

        Protected Overrides Sub ShowFigures()
            _View.Table = _Pivot.BuildTable(False)
            _View.Invalidate()
        End Sub

        Public Sub Pivoting(ByVal Measure As TMeasure, ByVal Area As TLayoutArea)
            _Pivot.Pivoting(Measure, Area)
        End Sub

        Public Sub PivotingFirst(ByVal Hierarchy As THierarchy, ByVal Area As TLayoutArea)
            _Pivot.PivotingFirst(Hierarchy, Area)
        End Sub

        Public Overloads Sub PivotingOut(ByVal Measure As TMeasure, ByVal Area As TLayoutArea)
            _Pivot.PivotingOut(Measure, Area)
        End Sub

    End Class

    ''' <summary>Draws a group of bars per data row of the table, a bar per data column, with a legend.</summary>
    Friend Class TBarView
        Inherits Control

        Private Shared ReadOnly Palette As Color() = {Color.SteelBlue, Color.IndianRed, Color.SeaGreen, Color.Goldenrod, Color.MediumPurple, Color.DarkCyan, Color.Chocolate, Color.SlateGray}
        Public Table As TPivotTable

        Public Sub New()
            DoubleBuffered = True
            BackColor = Color.White
            ResizeRedraw = True
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            If Table Is Nothing OrElse Table.ColumnLabels.Count = 0 OrElse Table.RowLabels.Count = 0 Then
                g.DrawString("Put measures and hierarchies on the chart with the toolbox.", Font, Brushes.Gray, 10, 10)
                Return
            End If
            Dim series = Table.ColumnLabels.Count
            Dim legendWidth = Math.Min(Width \ 3, CInt(Table.ColumnLabels.Max(Function(l) g.MeasureString(l, Font).Width)) + 30)
            Dim plot As New Rectangle(50, 20, Math.Max(10, Width - legendWidth - 70), Math.Max(10, Height - 70))
            Dim all = Table.Values.SelectMany(Function(v) v).Where(Function(v) v.HasValue).Select(Function(v) v.Value).ToList()
            Dim top = Math.Max(0, If(all.Count = 0, 1, all.Max())), bottom = Math.Min(0, If(all.Count = 0, 0, all.Min()))
            If top = bottom Then top = bottom + 1
            Dim y = Function(v As Double) CSng(plot.Bottom - (v - bottom) / (top - bottom) * plot.Height)
            g.DrawLine(Pens.Black, plot.Left, plot.Top, plot.Left, plot.Bottom)
            g.DrawLine(Pens.Black, plot.Left, y(0), plot.Right, y(0))
            g.DrawString(top.ToString("G6"), Font, Brushes.Black, 2, plot.Top - 6)
            Dim groupWidth = plot.Width / Table.RowLabels.Count
            Dim barWidth = CSng(Math.Max(1, groupWidth * 0.8 / series))
            For r = 0 To Table.RowLabels.Count - 1
                Dim x0 = CSng(plot.Left + r * groupWidth + groupWidth * 0.1)
                For s = 0 To series - 1
                    Dim v = Table.Values(r)(s)
                    If Not v.HasValue Then Continue For
                    Dim y1 = y(v.Value), y0 = y(0)
                    Using b As New SolidBrush(Palette(s Mod Palette.Length))
                        g.FillRectangle(b, x0 + s * barWidth, Math.Min(y0, y1), barWidth - 1, Math.Abs(y0 - y1))
                    End Using
                Next
                Dim label = String.Join(" - ", Table.RowLabels(r))
                g.DrawString(label, Font, Brushes.Black, New RectangleF(CSng(plot.Left + r * groupWidth), plot.Bottom + 4, CSng(groupWidth), 40),
                             New StringFormat With {.Alignment = StringAlignment.Center})
            Next
            For s = 0 To series - 1
                Using b As New SolidBrush(Palette(s Mod Palette.Length))
                    g.FillRectangle(b, plot.Right + 20, plot.Top + s * 18, 12, 12)
                End Using
                g.DrawString(Table.ColumnLabels(s), Font, Brushes.Black, plot.Right + 36, plot.Top + s * 18 - 1)
            Next
        End Sub
    End Class

End Namespace
