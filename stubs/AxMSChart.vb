' Stand-in for the MSChart 2.0 ActiveX chart control (AxMSChart20Lib.AxMSChart) and the MSDATASRC
' namespace of its DataSource type. The real control is COM, which cannot be had here. This one
' keeps the members that the forms use: a grid of values addressed by Row and Column (both start
' at 1) that grows as it is used, each column painted as a line across its rows.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Windows.Forms

Namespace MSDATASRC
    Public Interface DataSource
    End Interface
End Namespace

Namespace AxMSChart20Lib
    Public Class AxMSChart
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly columns As New List(Of List(Of String))
        Private ReadOnly labels As New Dictionary(Of Integer, String)

        Public Property DataSource As MSDATASRC.DataSource
        Public Property OcxState As AxHost.State
        Public Property Column As Integer = 1
        Public Property Row As Integer = 1

        Public Property RowLabel As String
            Get
                Return If(labels.ContainsKey(Row), labels(Row), "")
            End Get
            Set(ByVal value As String)
                labels(Row) = value
            End Set
        End Property

        ' Numbers and text lines alike are kept as text, as the callers assign both.
        Public Property Data As String
            Get
                If Column > columns.Count OrElse Row > columns(Column - 1).Count Then Return ""
                Return columns(Column - 1)(Row - 1)
            End Get
            Set(ByVal value As String)
                While columns.Count < Column
                    columns.Add(New List(Of String))
                End While
                Dim cells As List(Of String) = columns(Column - 1)
                While cells.Count < Row
                    cells.Add("0")
                End While
                cells(Row - 1) = value
                Invalidate()
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.Clear(Color.White)
            Dim low As Double = 0, high As Double = 0, rows As Integer = 0, value As Double
            For Each cells As List(Of String) In columns
                rows = Math.Max(rows, cells.Count)
                For Each cell As String In cells
                    If Double.TryParse(cell, value) Then
                        low = Math.Min(low, value)
                        high = Math.Max(high, value)
                    End If
                Next
            Next
            If rows < 2 OrElse high = low Then Return
            Dim colours() As Color = {Color.Blue, Color.Red, Color.Green}
            For c As Integer = 0 To columns.Count - 1
                Dim points As New List(Of PointF)
                For r As Integer = 0 To columns(c).Count - 1
                    Double.TryParse(columns(c)(r), value)
                    points.Add(New PointF(CSng(r * (Width - 1) / (rows - 1)), CSng((high - value) * (Height - 1) / (high - low))))
                Next
                If points.Count > 1 Then
                    Using pen As New Pen(colours(c Mod colours.Length))
                        e.Graphics.DrawLines(pen, points.ToArray())
                    End Using
                End If
            Next
        End Sub
    End Class
End Namespace
